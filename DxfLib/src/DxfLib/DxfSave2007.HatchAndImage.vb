' Writes aligned dimensions, hatches and raster images as tagged text lines to an open
' StreamWriter, as part of the partial DxfSave2007 class. Each writer casts the generic entity to
' its concrete type. It adds the active UCS origin shift to positions unless SkipDocOffset is set,
' and then, when a custom projection is active, passes the shifted point through the coordinate
' transform. Fixed lines come from StringTable, and each written number has one table string
' replaced by another. The hatch writer counts boundary regions down to three nesting levels and
' then passes each region to dxf_saveEntities_HATC_boundary in the same order, so the count it
' writes matches the boundaries that follow.
Imports System.IO
Imports ObjLib
Imports App.Text

Namespace DxfLib
Partial Public Class DxfSave2007

#Region "Dim "

    '''''''''''''''''''''''''''''''''''''''''''''''''''''' DIMENSION ALIGNED'''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub dxfsaveEntities_DIMENSION_ALIGNED(ByVal file As StreamWriter, ByVal Ent1 As ObjLib.Entity)

        ' CType on a reference type throws InvalidCastException if Ent1 is not a DimentionAligned,
        ' so callers must route only aligned dimensions here.
        Dim DimensionALigned = CType(Ent1, DimentionAligned)

        ' When the style name equals the GetString4 table value, it is reassigned to the
        ' GetString49 value before any output, so the later style-name line writes the substituted
        ' name.
        If DimensionALigned.MyDimStyle.name = StringTable.GetString4() Then _
DimensionALigned.MyDimStyle.name = StringTable.GetString49()


        ' If SkipDocOffset is set, origin_shift stays a newly constructed Vector; otherwise it
        ' takes the active UCS shift that each output point has added.
        Dim origin_shift As New ObjLib.Vector

        If Not SkipDocOffset Then origin_shift = CType(ObjLib.DocumentHost. _
            ActiveDoc1.UcsCollection.ActiveUCS.origin_shift, ObjLib.Vector)

        '////////////////////////////////
        Dim midT As ObjLib.Vector = (DimensionALigned.firstreferencepoint + DimensionALigned.secondreferencepoint) / 2

        ' The text offset is measured from the midpoint of the two reference points and applied
        ' from that midpoint. With points (0,0) and (10,0) and text at (5,3), module1 is 3, the
        ' direction is (0,1) and TextMidPt is (5,3) before the shift.
        Dim module1 = (DimensionALigned.midTextPoint - midT).Lenght
        ' Scaling the unit direction back by module1 rebuilds the full offset, so TextMidPt comes
        ' out as midTextPoint plus the shift.
        Dim midtextDir = (DimensionALigned.midTextPoint - midT).norm

        Dim TextMidPt As ObjLib.Vector = midT + module1 * midtextDir + origin_shift
        Dim extline1pt As ObjLib.Vector = DimensionALigned.firstreferencepoint + origin_shift
        Dim extline2pt As ObjLib.Vector = DimensionALigned.secondreferencepoint + origin_shift


        ' The projection runs after the shift is added, so the transform receives shifted
        ' coordinates; reversing the order would project unshifted points.
        If Not SkipDocOffset Then
            If AppHelpers.CoordinateTransform.IsCustomProjection Then
                TextMidPt = AppHelpers.CoordinateTransform.TransformCoordinate(TextMidPt)
                extline1pt = AppHelpers.CoordinateTransform.TransformCoordinate(extline1pt)
                extline2pt = AppHelpers.CoordinateTransform.TransformCoordinate(extline2pt)
            End If
        End If

        '/////////////////////////////

        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString896())
        file.WriteLine(StringTable.GetString729())
        ' Each coordinate is written through ToString with one table string swapped for another,
        ' the same treatment every number in this class gets.
        file.WriteLine(Replace(TextMidPt.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(Replace(TextMidPt.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString732())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString775())
        ' The same text midpoint is written a second time under another pair of group lines.
        file.WriteLine(Replace(TextMidPt.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString713())
        file.WriteLine(Replace(TextMidPt.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString776())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString575())
        file.WriteLine(StringTable.GetString853())
        file.WriteLine(StringTable.GetString520())
        ' userText is written exactly as stored, with no escaping or substitution.
        file.WriteLine(DimensionALigned.userText) 'dimension text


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
        ' This writes the style name after any substitution made at the top of the method.
        file.WriteLine(DimensionALigned.MyDimStyle.name)


        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString181())
        file.WriteLine(StringTable.GetString737())
        ' The extension-line points are the reference points after the shift and the optional
        ' projection.
        file.WriteLine(Replace(extline1pt.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString738())
        file.WriteLine(Replace(extline1pt.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString855())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString739())
        file.WriteLine(Replace(extline2pt.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString740())
        file.WriteLine(Replace(extline2pt.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString898())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString748())

        ' DimAngle is written as stored, with no unit conversion.
        file.WriteLine(Replace(DimensionALigned.DimAngle.ToString, StringTable.GetString95(), StringTable.GetString94()))
        '///////////////////////////
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString182())

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''' END DIMENSION ALIGNED'''''''''''''''''''''''''''''''''''''''''''''''

#End Region


#Region "hatch"

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''HATCH''''''''''''''''''''''''''''''''''''''''''''''''''


    Public Sub dxfsaveEntities_HATCH(ByVal file As StreamWriter, ByVal Ent1 As ObjLib.Entity)

        ' Like the dimension writer, this cast throws if the entity is not a Hatch.
        Dim hatchEntity = CType(Ent1, Hatch)

        '//////////////////////////////////////////////////////////////////////////

        Dim regions As Integer = 0

        ' Counts regions to exactly three levels. For example, one top region with two children,
        ' one of which has one child, gives 1 + 2 + 1 = 4. Regions nested deeper are neither
        ' counted nor written.
        For Each region As reginfo In hatchEntity.Regions
            regions += 1

            If region.ChildRegions.Count > 0 Then
                For Each reg2 As reginfo In region.ChildRegions
                    regions += 1

                    If reg2.ChildRegions.Count > 0 Then
                        For Each reg3 As reginfo In reg2.ChildRegions
                            regions += 1
                        Next
                    End If
                Next 'reg2
            End If
        Next


        Dim origin_shift As Vector

        ' With no regions, nothing at all is written for this hatch, not even the common entity
        ' header.
        If regions <> 0 Then
            'write the 2 entities
            dxfSaveEntities_common(file, Ent1, StringTable.GetString152())

            origin_shift = New Vector

            If Not SkipDocOffset Then origin_shift = CType(ObjLib.DocumentHost. _
ActiveDoc1.UcsCollection.ActiveUCS.origin_shift, Vector)

            ' The hatch's position point gets the UCS shift and, when configured, the projection,
            ' in the same order the dimension writer uses.
            Dim px As Vector = hatchEntity.Origin + origin_shift

            If Not SkipDocOffset Then

                If AppHelpers.CoordinateTransform.IsCustomProjection Then
                    px = AppHelpers.CoordinateTransform.TransformCoordinate(px)
                End If

            End If

            '/////////////////////////////
            file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString826())
            file.WriteLine(StringTable.GetString225())
            ' X is written with its sign flipped. It is turned into a string, parsed back with
            ' CDbl, multiplied by -1 and then formatted, while Y and Z are written unchanged.
            file.WriteLine(Replace(CStr(CDbl(px.X.ToString) * -1), StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString227())
            file.WriteLine(Replace((px.Y).ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString228())
            file.WriteLine(Replace((px.Z).ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString770())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString771())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString772())
            file.WriteLine(StringTable.GetString247())
            file.WriteLine(StringTable.GetString119())
            file.WriteLine(hatchEntity._PatternName)

            file.WriteLine(StringTable.GetString827())
            file.WriteLine(StringTable.GetString724())
            file.WriteLine(StringTable.GetString575())

            ' The pattern name decides which flag line follows. The same name comparison below
            ' decides whether the pattern definition block is written.
            If hatchEntity._PatternName = StringTable.GetString153() Then
                file.WriteLine(StringTable.GetString828())
            Else
                file.WriteLine(StringTable.GetString829())
            End If

            file.WriteLine(StringTable.GetString673())

            file.WriteLine(StringTable.GetString829())
            file.WriteLine(StringTable.GetString527())
            ' This count must equal the number of boundary calls below; both walks use the same
            ' three-level nesting.
            file.WriteLine(regions)


            ' Boundaries are written in the same depth-first order used for counting. Each one
            ' receives the entity's stored Origin, while px is used only for the position line
            ' above.
            For Each region As reginfo In hatchEntity.Regions
                dxf_saveEntities_HATC_boundary(file, region, hatchEntity.Origin)

                If region.ChildRegions.Count > 0 Then
                    For Each reg2 As reginfo In region.ChildRegions
                        dxf_saveEntities_HATC_boundary(file, reg2, hatchEntity.Origin)

                        If reg2.ChildRegions.Count > 0 Then
                            For Each reg3 As reginfo In reg2.ChildRegions
                                dxf_saveEntities_HATC_boundary(file, reg3, hatchEntity.Origin)
                            Next
                        End If
                    Next 'reg2
                End If
            Next
            'end bondaries

            file.WriteLine(StringTable.GetString835())
            file.WriteLine(StringTable.GetString828())

            file.WriteLine(StringTable.GetString836())

            file.WriteLine(StringTable.GetString828())

            ' The angle, scale and line-definition block is written only for pattern names other
            ' than the GetString153 value.
            If hatchEntity._PatternName <> StringTable.GetString153() Then
                file.WriteLine(StringTable.GetString962())
                file.WriteLine(Replace(hatchEntity.PatternAngle.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString682())

                file.WriteLine(Replace(hatchEntity.PatternScale.ToString, StringTable.GetString95(), StringTable.GetString94()))
                file.WriteLine(StringTable.GetString963())
                file.WriteLine(StringTable.GetString829())

                Dim HackDef1 As New HatcDefinitionStructure

                ' An unknown pattern name falls back to the definition stored under the
                ' GetString964 key, so the definition lines still get written.
                If DocumentHost.HatchPatternsCollection.Contains(hatchEntity._PatternName) Then
                    HackDef1 = CType(DocumentHost.HatchPatternsCollection(hatchEntity._PatternName), HatcDefinitionStructure)
                Else
                    HackDef1 = CType(DocumentHost.HatchPatternsCollection(StringTable.GetString964()), HatcDefinitionStructure)
                End If

                file.WriteLine(StringTable.GetString965())
                ' The number of pattern lines is written first, so the reader knows how many line
                ' definitions follow.
                file.WriteLine(HackDef1.PatternItems.Count)

                ' PatternItems is indexed from 1 to Count, a one-based collection, unlike the
                ' zero-based dashes loop below.
                For i As Integer = 1 To HackDef1.PatternItems.Count

                    Dim HatchDef As HatcDefinitionDetailStructure = CType(HackDef1.PatternItems(i), HatcDefinitionDetailStructure)


                    file.WriteLine(StringTable.GetString966())

                    ' Each pattern line writes its angle, base point (x, y) and offset (dx, dy) in
                    ' that order.
                    file.WriteLine(Replace(HatchDef.angle.ToString, StringTable.GetString95(), StringTable.GetString94()))
                    file.WriteLine(StringTable.GetString684())
                    file.WriteLine(Replace(HatchDef.x.ToString, StringTable.GetString95(), StringTable.GetString94()))
                    file.WriteLine(StringTable.GetString685())
                    file.WriteLine(Replace(HatchDef.y.ToString, StringTable.GetString95(), StringTable.GetString94()))
                    file.WriteLine(StringTable.GetString686())

                    file.WriteLine(Replace(HatchDef.dx.ToString, StringTable.GetString95(), StringTable.GetString94()))
                    file.WriteLine(StringTable.GetString687())
                    file.WriteLine(Replace(HatchDef.dy.ToString, StringTable.GetString95(), StringTable.GetString94()))
                    file.WriteLine(StringTable.GetString967())

                    ' The dash count comes before the dash values, and an empty dashes list writes
                    ' 0 with no dash lines.
                    file.WriteLine(HatchDef.dashes.Count)
                    For D As Integer = 0 To HatchDef.dashes.Count - 1
                        file.WriteLine(StringTable.GetString968())
                        file.WriteLine(Replace(HatchDef.dashes(D).ToString, StringTable.GetString95(), StringTable.GetString94()))
                    Next D
                Next i
            End If




            ' Fixed trailing lines close the hatch record and are written whether or not a pattern
            ' block was emitted.
            file.WriteLine(StringTable.GetString837())
            file.WriteLine(StringTable.GetString838())
            file.WriteLine(StringTable.GetString839())
            file.WriteLine(StringTable.GetString828())

            file.WriteLine(StringTable.GetString729())
            file.WriteLine(StringTable.GetString840())
            file.WriteLine(StringTable.GetString710())
            file.WriteLine(StringTable.GetString840())
        End If
    End Sub

#End Region

#Region "hatch_boundary"
    ''' <summary>
    ''' Writes one boundary loop. Fixed header lines come first, then the vertex count, then each
    ''' vertex as an X/Y pair, then fixed closing lines.
    ''' </summary>
    Public Sub dxf_saveEntities_HATC_boundary(ByVal file As StreamWriter, ByVal reginfo As ObjLib.reginfo, ByVal Originpt As Vector)

        file.WriteLine(StringTable.GetString830())

        file.WriteLine(StringTable.GetString831())
        file.WriteLine(StringTable.GetString750())

        file.WriteLine(StringTable.GetString829())
        file.WriteLine(StringTable.GetString832())
        file.WriteLine(StringTable.GetString828())
        file.WriteLine(StringTable.GetString833())
        ' Writing the vertex count before the vertices lets the reader know how many coordinate
        ' pairs follow.
        file.WriteLine(reginfo.SegmentPtler.Count)

        For i As Integer = 0 To reginfo.SegmentPtler.Count - 1

            ' Each stored segment point is relative and becomes absolute by adding Originpt; only
            ' X and Y are written, so any Z is dropped.
            Dim newpoint1 As Vector = reginfo.SegmentPtler(i) + Originpt

            file.WriteLine(StringTable.GetString225())
            file.WriteLine(Replace(newpoint1.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString227())

            file.WriteLine(Replace(newpoint1.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        Next i

        file.WriteLine(StringTable.GetString834())
        file.WriteLine(StringTable.GetString829())
    End Sub


#End Region

#Region "IMAGE"

    Public Sub dxfsaveEntities_IMAGE(ByVal file As StreamWriter, ByVal Ent1 As ObjLib.Entity)
        ' The common header goes first, and then the fixed image placement and size lines follow
        ' without reading any of the entity's own values.
        dxfSaveEntities_common(file, Ent1, StringTable.GetString969())

        Dim imagE = CType(Ent1, Images)

        Dim origin_shift As New Vector

        ' origin_shift is computed here, but none of the lines below use it.
        If Not SkipDocOffset Then origin_shift = CType(ObjLib.DocumentHost. _
            ActiveDoc1.UcsCollection.ActiveUCS.origin_shift, Vector)

        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString970())
        file.WriteLine(StringTable.GetString220())
        file.WriteLine(StringTable.GetString310())
        file.WriteLine(StringTable.GetString222())
        file.WriteLine(StringTable.GetString971())

        file.WriteLine(StringTable.GetString225())
        file.WriteLine(StringTable.GetString972())
        file.WriteLine(StringTable.GetString227())
        file.WriteLine(StringTable.GetString973())
        file.WriteLine(StringTable.GetString228())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString584())
        file.WriteLine(StringTable.GetString974())
        file.WriteLine(StringTable.GetString585())
        file.WriteLine(StringTable.GetString975())
        file.WriteLine(StringTable.GetString767())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString609())
        file.WriteLine(StringTable.GetString285())
        file.WriteLine(StringTable.GetString610())
        file.WriteLine(StringTable.GetString238())
        file.WriteLine(StringTable.GetString612())
        file.WriteLine(StringTable.GetString310())

        '///////////////////////////
        Dim imginfo = CType(DocumentHost.ActiveDoc1.Images_Collection(imagE._ImageName), InstalledImageStructure)

        '///////////////////////////
        Dim st As New System.IO.MemoryStream


        ' The image is encoded as PNG only when it is not a map image and its name's last four
        ' characters, lowercased, differ from the GetString976 value. Otherwise the stream stays
        ' empty. Because And does not short-circuit, Right is evaluated even for map images.
        If imginfo.MapImage = False And Right(imginfo.imageName, 4).ToLower <> StringTable.GetString976() Then

            imginfo.image.Save(st, System.Drawing.Imaging.ImageFormat.Png)

        End If

        Dim b() As Byte
        ' If the image was not saved, b is an empty array, so no data lines are written and the
        ' length line reports 2.
        b = st.ToArray


        file.WriteLine(StringTable.GetString210())

        ' The reported length is the data bytes plus 2, covering the two fixed bytes written as
        ' the first hex line.
        file.WriteLine(StringTable.GetString658() + CStr(b.Count + 2))

        ' The two fixed bytes are turned into hex text with the BitConverter separators replaced
        ' by the GetString4 value, the same formatting the data chunks use.
        Dim thumb As String = System.BitConverter.ToString( _
                                New Byte() {&H42, &H4D}). _
                                Replace(StringTable.GetString977(), StringTable.GetString4())

        file.WriteLine(StringTable.GetString212())
        file.WriteLine(thumb)

        ' The data is written in 32-byte chunks. For example, 70 bytes give chunks starting at 0,
        ' 32 and 64. At i = 64, 64 + 32 is more than 70, so n is 70 - 64 = 6.
        For i As Integer = 0 To b.Count - 1 Step 32

            Dim n As Integer = 32

            If i + 32 <= b.Count Then
                n = 32
            Else
                n = b.Count - i

            End If

            ' aa is sized to exactly n bytes, so the last, shorter chunk produces no trailing zero
            ' bytes in its hex line.
            Dim aa(n - 1) As Byte
            System.Buffer.BlockCopy(b, i, aa, 0, n)

            Dim s As String = System.BitConverter. _
                ToString(aa). _
                Replace(StringTable.GetString977(), StringTable.GetString4())

            ' Each chunk is written as a group line followed by its hex text, matching the layout
            ' of the two fixed bytes.
            file.WriteLine(StringTable.GetString212())
            file.WriteLine(s)
        Next i

    End Sub

#End Region

End Class
End Namespace
