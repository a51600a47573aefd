' Writes drawing entities as DXF group-code/value line pairs: single-line text and attribute
' definitions, multi-line text, rays, construction lines and linear dimensions. Each writer takes
' a StreamWriter positioned inside the entities output and an Entity already known to be of its
' type. Each writer except the attribute branch first calls dxfSaveEntities_common with an
' entity-type string, then adds its own groups. Points are shifted by a document offset read by
' late binding and optionally projected, but only while SkipDocOffset is False. Numbers go through
' Replace, swapping the GetString95 text for the GetString94 text in culture-dependent ToString
' output.
Imports ObjLib
Imports App.Text
Imports AppHelpers

Namespace DxfLib
Partial Public Class DxfSave2007

    ''' <summary>
    ''' Has two exclusive paths. If AttributeName differs from the GetString4 text, the entity is
    ''' written as an attribute definition from the document's DxfAtributesDef table and the Sub
    ''' returns. Otherwise it is written as ordinary text via dxfSaveEntities_common.
    ''' </summary>
    Sub dxfsaveEntities_TEXT(file As System.IO.StreamWriter, Ent1 As Entity)
        Dim MyText As TextObj = Ent1
        ' Attribute path: nothing at all is written when the table is Nothing or has no entry for
        ' the name, because the Exit Sub below is reached either way.
        If MyText.AttributeName <> StringTable.GetString4() Then
            If DocumentHost.ActiveDoc1.DxfAtributesDef IsNot Nothing Then
                If DocumentHost.ActiveDoc1.DxfAtributesDef.ContainsKey(MyText.AttributeName) Then
                    Dim AtributData As AttributeStructure = DocumentHost.ActiveDoc1.DxfAtributesDef(MyText.AttributeName)
                    ' A zero height in the table entry is written as 2.5 instead.
                    If AtributData.TextHeight = 0 Then AtributData.TextHeight = 2.5


                    file.WriteLine(StringTable.GetString20())
                    file.WriteLine(StringTable.GetString150())
                    file.WriteLine(StringTable.GetString572())
                    ' The handle is drawn from NextSequence each time this branch runs, so saving
                    ' the same entity twice gives it a new handle each time. It is stored on the
                    ' entity before being written.
                    Ent1.dxfhandle = NextSequence()
                    file.WriteLine(Ent1.dxfhandle)
                    file.WriteLine(StringTable.GetString553())
                    ' With SkipDocOffset set, the owner field carries _ownerHandle from the
                    ' surrounding writer instead of the fixed string.
                    If Not SkipDocOffset Then file.WriteLine(StringTable.GetString697()) Else file.WriteLine(_ownerHandle)
                    file.WriteLine(StringTable.GetString554())
                    file.WriteLine(StringTable.GetString711())
                    file.WriteLine(StringTable.GetString580())
                    file.WriteLine(Ent1._Layer.Name)
                    file.WriteLine(StringTable.GetString554())

                    file.WriteLine(StringTable.GetString873())
                    Dim AttrOffset As New Vector
                    ' Late-bound chain of three property gets on the active document, named by
                    ' string-table entries, yielding the offset Vector. Left at the zero Vector
                    ' when SkipDocOffset is True. The same lookup recurs in every writer below.
                    If SkipDocOffset = False Then AttrOffset = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
                    ' Example: origin (10, 5) with offset (100, 200) gives (110, 205). The
                    ' projection, when active, is then applied to the shifted point, not the raw
                    ' one.
                    Dim Mypt As Vector = MyText.Origin + AttrOffset
                    If SkipDocOffset = False AndAlso CoordinateTransform.IsCustomProjection Then Mypt = CoordinateTransform.TransformCoordinate(Mypt)
                    file.WriteLine(StringTable.GetString729())
                    file.WriteLine(Replace(Mypt.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
                    file.WriteLine(StringTable.GetString710())
                    file.WriteLine(Replace(Mypt.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
                    file.WriteLine(StringTable.GetString732())
                    file.WriteLine(StringTable.GetString226())

                    ' Height, width factor and rotation come from the attribute table entry, not
                    ' from the text object. Only the insertion point is taken from MyText.
                    file.WriteLine(StringTable.GetString681()) 'text hight
                    file.WriteLine(Replace((AtributData.TextHeight).ToString, StringTable.GetString95(), StringTable.GetString94()))
                    file.WriteLine(StringTable.GetString682())
                    file.WriteLine(Replace((AtributData.WidtFactor).ToString, StringTable.GetString95(), StringTable.GetString94()))
                    file.WriteLine(StringTable.GetString748())
                    file.WriteLine(Replace((AtributData.TextRotation).ToString, StringTable.GetString95(), StringTable.GetString94()))
                    file.WriteLine(StringTable.GetString217())
                    ' DefaultValue, Promt and Name are written unmodified. A line break inside any
                    ' of them would split the value across lines and misalign the code/value
                    ' pairing that follows.
                    file.WriteLine(AtributData.DefaultValue)
                    file.WriteLine(StringTable.GetString554())
                    file.WriteLine(StringTable.GetString874())
                    file.WriteLine(StringTable.GetString222())
                    file.WriteLine(AtributData.Promt)
                    file.WriteLine(StringTable.GetString208())
                    file.WriteLine(AtributData.Name)
                    file.WriteLine(StringTable.GetString220())
                    file.WriteLine(StringTable.GetString238())
                End If
            End If
            Exit Sub
        End If

        dxfSaveEntities_common(file, Ent1, StringTable.GetString142())

        ' Ordinary text path: the same entity is read again as TextObj for the text-specific
        ' groups.
        Dim TextTexo As TextObj = Ent1

        Dim Recposition As New Vector

        If SkipDocOffset = False Then Recposition = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString873())

        Dim LineStr = TextTexo.textStr
        ' A Nothing text becomes the GetString812 text, so the Contains calls below never see
        ' Nothing.
        If LineStr Is Nothing Then LineStr = StringTable.GetString812()
        ' When the GetString110 marker occurs, only the part before the first '|' is kept.
        ' Example: "abc|def" becomes "abc". If the marker occurs without any '|', Split returns
        ' the whole string unchanged.
        If LineStr.Contains(StringTable.GetString110()) Then LineStr = LineStr.Split("|")(0)
        ' Each line break becomes the GetString812 text so the value stays on one output line. An
        ' embedded break would desynchronise the group-code/value pairs.
        If LineStr.Contains(Environment.NewLine) Then LineStr = LineStr.Replace(Environment.NewLine, StringTable.GetString812())


        file.WriteLine(StringTable.GetString520())
        file.WriteLine(LineStr)

        ' Same offset-then-projection order as the attribute branch. Only X and Y are taken from
        ' the point; the third coordinate is written from a fixed string.
        Dim ptOrigin As Vector = TextTexo.Origin + Recposition
        If SkipDocOffset = False AndAlso CoordinateTransform.IsCustomProjection Then ptOrigin = CoordinateTransform.TransformCoordinate(ptOrigin)

        file.WriteLine(StringTable.GetString729())
        file.WriteLine(Replace(ptOrigin.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(Replace(ptOrigin.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString732())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString681()) 'text hight
        file.WriteLine(Replace(TextTexo.Height.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString682())
        file.WriteLine(Replace(TextTexo.WidthFactor.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString748())
        file.WriteLine(Replace(TextTexo.Rotation.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString692()) 'style name
        ' A missing style writes the GetString49 name in its place.
        If TextTexo.TextStyle Is Nothing Then
            file.WriteLine(StringTable.GetString49())
        Else
            file.WriteLine(TextTexo.TextStyle.Name)
        End If
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString873())

    End Sub
    ''' <summary>
    ''' Writes multi-line text: insertion point, height, reference width, rotation, attachment
    ''' point, text content with paragraph breaks, and a direction vector derived from the rotation.
    ''' </summary>
    Sub dxfsaveEntities_MTEXT(file As System.IO.StreamWriter, Ent1 As Entity)
        dxfSaveEntities_common(file, Ent1, StringTable.GetString143())
        Dim MyText As Mtext = Ent1
        ' Stays zero when SkipDocOffset is True, so the origin is written unshifted and
        ' unprojected.
        Dim Recposition As New Vector 'zero vector

        If SkipDocOffset = False Then Recposition = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)

        Dim ptOrigin As Vector = MyText.Origin + Recposition
        If SkipDocOffset = False AndAlso CoordinateTransform.IsCustomProjection Then ptOrigin = CoordinateTransform.TransformCoordinate(ptOrigin)

        file.WriteLine(StringTable.GetString554())

        file.WriteLine(StringTable.GetString875())

        file.WriteLine(StringTable.GetString729())
        file.WriteLine(Replace(ptOrigin.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(Replace(ptOrigin.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString732())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString681()) 'text hight
        file.WriteLine(Replace(MyText.Height.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString682())
        ' MLineWidth fills the group that TEXT uses for WidthFactor.
        file.WriteLine(Replace(MyText.MLineWidth.ToString, StringTable.GetString95(), StringTable.GetString94()))

        file.WriteLine(StringTable.GetString687())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString748())
        file.WriteLine(Replace(MyText.Rotation.ToString, StringTable.GetString95(), StringTable.GetString94()))

        file.WriteLine(StringTable.GetString673())
        ' AttachmentPoint is written via its default string conversion.
        file.WriteLine(MyText.AttachmentPoint)
        file.WriteLine(StringTable.GetString750())
        file.WriteLine(StringTable.GetString876())
        file.WriteLine(StringTable.GetString520())
        ' In Visual Basic "\n" is the two characters backslash and n, not a line break. Each
        ' literal "\n" is turned into a real newline here, so it can be unified with existing
        ' newlines when they are converted below.
        Dim bString As String = Replace((MyText).textStr, "\n", vbNewLine)
        bString = Replace(bString, "\n", vbNewLine)
        ' Guards against a Nothing result before Contains and Split are called on it.
        If bString Is Nothing Then bString = String.Empty
        ' Marker cleanup runs only when the GetString879 text is present and the part before the
        ' first ';' has no '|'. It strips that marker and the "P\P" and "P\\P" sequences.
        If bString.Contains(StringTable.GetString879()) AndAlso bString.Split(";")(0).Split("|").Count = 1 Then
            bString = Replace(bString, StringTable.GetString879(), StringTable.GetString4())
            bString = Replace(bString, "P\P", StringTable.GetString4())
            bString = Replace(bString, "P\\P", StringTable.GetString4())

        End If
        ' Every newline, original or converted from "\n", becomes the DXF MTEXT paragraph code \P.
        ' Example: "A\nB" becomes "A", newline, "B" and then "A\PB".
        bString = Replace(bString, vbNewLine, "\P")
        file.WriteLine(bString)

        ' Rotation is in degrees and converted to radians for cos and sin. Example: 90 degrees
        ' gives about (0, 1, 0); 0 degrees gives (1, 0, 0). The result is written as the text
        ' direction vector, after passing through norm.
        Dim dirVec As New Vector(Math.Cos(MyText.Rotation * Math.PI / 180), Math.Sin(MyText.Rotation * Math.PI / 180), 0)
        Dim revdir = dirVec.norm
        file.WriteLine(StringTable.GetString775())
        file.WriteLine(Replace(revdir.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString713())
        file.WriteLine(Replace(revdir.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString776())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString832())

        file.WriteLine(StringTable.GetString217())
        file.WriteLine(StringTable.GetString685())
        file.WriteLine(StringTable.GetString247())
    End Sub
    ''' <summary>
    ''' Writes a ray from its start point and a direction taken from StartPt to EndPt, with all
    ''' three coordinates. Unlike the text writers, Z is written from the point itself.
    ''' </summary>
    Sub dxfsaveEntities_RAY(file As System.IO.StreamWriter, Ent1 As Entity)
        dxfSaveEntities_common(file, Ent1, StringTable.GetString886())
        Dim Myline As RayLine = Ent1
        Dim Recposition As New Vector
        If SkipDocOffset = False Then Recposition = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
        ' Only the start point is shifted and projected. The direction is computed from the
        ' untransformed model points, so a custom projection moves the base point but not the
        ' direction.
        Dim ptOrigin As Vector = Myline.StartPt + Recposition
        If SkipDocOffset = False AndAlso CoordinateTransform.IsCustomProjection Then ptOrigin = CoordinateTransform.TransformCoordinate(ptOrigin)
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString887())
        file.WriteLine(StringTable.GetString225())
        file.WriteLine(Replace(ptOrigin.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString227())
        file.WriteLine(Replace(ptOrigin.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString228())
        file.WriteLine(Replace(ptOrigin.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
        ' Example: StartPt (0, 0, 0) and EndPt (3, 4, 0) give (3, 4, 0). That vector is passed
        ' through norm before writing.
        Dim directionModell = Myline.EndPt - Myline.StartPt
        Dim directionRay = directionModell.norm
        file.WriteLine(StringTable.GetString584())
        file.WriteLine(Replace(directionRay.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString585())
        file.WriteLine(Replace(directionRay.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString767())
        file.WriteLine(Replace(directionRay.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
    End Sub
    ''' <summary>
    ''' Mirrors the ray writer group for group except for the type and subclass strings. The
    ''' construction line is written as a base point plus direction from its two defining points.
    ''' </summary>
    Sub dxfsaveEntities_XLINE(file As System.IO.StreamWriter, Ent1 As Entity)
        dxfSaveEntities_common(file, Ent1, StringTable.GetString888())
        Dim Myline As ConstLine = Ent1
        Dim Recposition As New Vector
        If SkipDocOffset = False Then Recposition = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
        Dim ptOrigin As Vector = Myline.StartPt + Recposition
        If SkipDocOffset = False AndAlso CoordinateTransform.IsCustomProjection Then ptOrigin = CoordinateTransform.TransformCoordinate(ptOrigin)
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString889())
        file.WriteLine(StringTable.GetString225())
        file.WriteLine(Replace(ptOrigin.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString227())
        file.WriteLine(Replace(ptOrigin.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString228())
        file.WriteLine(Replace(ptOrigin.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
        ' As for the ray, the direction comes from the untransformed StartPt and EndPt. Only the
        ' written base point reflects the offset and projection.
        Dim directionModell = Myline.EndPt - Myline.StartPt
        Dim directionRay = directionModell.norm
        file.WriteLine(StringTable.GetString584())
        file.WriteLine(Replace(directionRay.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString585())
        file.WriteLine(Replace(directionRay.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString767())
        file.WriteLine(Replace(directionRay.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
    End Sub
    ''' <summary>
    ''' The common header is written for every dimension, then the writer is chosen by the runtime
    ''' type name. A type whose name matches none of the cases gets only the common header and no
    ''' dimension-specific groups.
    ''' </summary>
    Sub dxfsaveEntities_DIMENSION(file As System.IO.StreamWriter, Ent1 As Entity)
        dxfSaveEntities_common(file, Ent1, StringTable.GetString144())
        Select Case Ent1.GetType.Name
            Case StringTable.GetString890()
                dxfsaveEntities_DIMENSION_LINEAR(file, Ent1)
            Case StringTable.GetString891()
                dxfsaveEntities_DIMENSION_ALIGNED(file, Ent1)
            Case StringTable.GetString892()
                dxfsaveEntities_DIMENSION_RADIAL(file, Ent1)
            Case StringTable.GetString893()
                dxfsaveEntities_DIMENSION_DIAMETRIC(file, Ent1)
            Case StringTable.GetString894()
                dxfsaveEntities_DIMENSION_ANGULAR_2LINE(file, Ent1)
            Case StringTable.GetString895()
                dxfsaveEntities_DIMENSION_ORDINATE(file, Ent1)

        End Select
    End Sub
    ''' <summary>
    ''' Writes the dimension groups for a linear dimension: text midpoint, definition point, user
    ''' text, style name, then the two reference points and the dimension angle.
    ''' </summary>
    Sub dxfsaveEntities_DIMENSION_LINEAR(file As System.IO.StreamWriter, Ent1 As Entity)
        Dim Mydim = CType(Ent1, DimentionLinear)
        ' An empty style name is replaced by the GetString49 name on the style object itself. The
        ' change persists on the dimension's style after saving, not only in the output.
        If Mydim.MyDimStyle.name = StringTable.GetString4() Then Mydim.MyDimStyle.name = StringTable.GetString49()
        Dim Recposition As New Vector
        If SkipDocOffset = False Then Recposition = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
        ' All four points receive the same offset and, below, the same projection, so their
        ' relative placement matches the model whenever SkipDocOffset is False.
        Dim MypointMid = Mydim.midTextPoint + Recposition
        Dim MypointFirst = Mydim.firstreferencepoint + Recposition
        Dim MypointSecond = Mydim.secondreferencepoint + Recposition
        Dim MypointDefPt = Mydim.definitionPoint + Recposition
        If SkipDocOffset = False AndAlso CoordinateTransform.IsCustomProjection Then
            MypointMid = CoordinateTransform.TransformCoordinate(MypointMid)
            MypointFirst = CoordinateTransform.TransformCoordinate(MypointFirst)
            MypointSecond = CoordinateTransform.TransformCoordinate(MypointSecond)
            MypointDefPt = CoordinateTransform.TransformCoordinate(MypointDefPt)
        End If
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString896())
        file.WriteLine(StringTable.GetString729())
        file.WriteLine(Replace(MypointMid.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(Replace(MypointMid.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString732())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString775())
        file.WriteLine(Replace(MypointDefPt.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString713())
        file.WriteLine(Replace(MypointDefPt.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString776())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString575())
        file.WriteLine(StringTable.GetString853())
        file.WriteLine(StringTable.GetString520())
        ' userText is written as stored. A line break inside it would break the one-line value
        ' format.
        file.WriteLine(Mydim.userText) 'text
        file.WriteLine(StringTable.GetString673())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString683())
        file.WriteLine(StringTable.GetString897())
        file.WriteLine(StringTable.GetString832())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString885())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString835())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString523())
        ' Written after the possible default substitution above, so this value is never the
        ' GetString4 text.
        file.WriteLine(Mydim.MyDimStyle.name) 'STYLE

        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString181())
        file.WriteLine(StringTable.GetString737())
        ' The two reference points follow in the second group block. Their Z values are fixed
        ' strings, like the other points in this method.
        file.WriteLine(Replace(MypointFirst.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString738())
        file.WriteLine(Replace(MypointFirst.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString855())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString739())
        file.WriteLine(Replace(MypointSecond.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString740())
        file.WriteLine(Replace(MypointSecond.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString898())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString748())
        ' DimAngle is written as stored, without conversion, unlike the MTEXT rotation, which is
        ' turned into a direction vector.
        file.WriteLine(Replace(Mydim.DimAngle.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString182())
    End Sub
End Class
End Namespace
