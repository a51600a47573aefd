' Writes a leader entity into a DXF 2007 text stream in one of two ways, chosen by the entity's
' TypeAlt. For TypeAlt 3 and 4 the leader is broken into three TEXT entities and two LINE
' entities, each handed to dxfsaveEntities_TEXT or dxfsaveEntities_LINE of the same class, with
' the texts stacked beside the leader's end vertex and rotated along its last segment. Every other
' leader goes through dxfSaveEntities_common and then a long run of group code and value pairs
' taken from StringTable, with coordinates shifted by the document offset and optionally
' reprojected. The exploded path uses the shared DocumentHost.TextObj as a scratch object for
' measuring text and leaves it changed, so code that relies on its state must not assume it is
' untouched after this method runs.
Imports App.Text
Imports ObjLib
Imports ObjLib.DocumentHost
Imports ObjLib.coord_ozel
Namespace DxfLib
Partial Public Class DxfSave2007

#Disable Warning IDE1006 ' Naming Styles

#Enable Warning IDE1006 ' Naming Styles

    'Create leader entity on Drawing
    Public Sub dxfsaveEntities_LEADER(file As IO.StreamWriter, Ent1 As Entity)
        ' The cast from Entity is implicit, so Ent1 must actually be a Leader. Both paths read
        ' points(0) to points(2), and the exploded path also reads vertexler(1) and vertexler(2),
        ' so a leader with fewer than three points fails with an index error.
        Dim Ent As Leader = Ent1

        'SİPT LİDER VE SÖZEL LİDERLERİ DIŞ GÖRÜNÜŞ ÇİZDİRMEK İÇİN DXF DOSYASI OLUŞTURUYOR
        If Ent1.TypeAlt = 3 Or Ent1.TypeAlt = 4 Then

            ' TypeAlt 3 labels the end with coordinates converted to another coordinate system and
            ' rounded to 8 decimals. TypeAlt 4 labels it with local coordinates plus the document
            ' offset, rounded to 2 decimals. The geometry and text layout are otherwise the same
            ' in both branches.
            Select Case Ent1.TypeAlt
                Case 3

                    'EĞİMLİ SİPT KONUM NOTU YAZDIR
                    Dim roundsayi As Integer = 6
                    ' Rounding to 6 decimals happens before the offset is added and before
                    ' conversion, so the local position is trimmed once here and the converted
                    ' value is rounded again, to 8 decimals, when it is turned into text.
                    Dim rxminTpt As Double = Math.Round(Ent.points(0).Location.X, roundsayi)
                    Dim ryminTpt As Double = Math.Round(Ent.points(0).Location.Y, roundsayi)

                    Dim srid2 As Integer = CallByName(ActiveDoc1, StringTable.GetString0(), CallType.Get)

                    ' 4326 is the target SRID passed to ConvertCoord; the source SRID comes from
                    ' the same late-bound document property that srid2 reads.
                    Dim sridGCS As Integer = 4326 'Dünya koordinat sistemi
                    Dim outcoordtpt(0) As Double
                    Dim incoordtpt(1) As Double
                    ' The X value is the entity-local coordinate plus one component of an offset
                    ' reached through four late-bound property reads on ActiveDoc1. Example: a
                    ' local X of 12.5 with an offset X of 500000 gives 500012.5 as the input to
                    ' conversion.
                    incoordtpt(0) = rxminTpt + CallByName(CallByName(CallByName(CallByName(ActiveDoc1, StringTable.GetString45(), CallType.Get),
                        StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) 'yerel x noktası oluşturuluyor
                    ' The same offset chain with a different last property gives the Y component;
                    ' both reads must reach the same offset object, or X and Y would be shifted by
                    ' unrelated values.
                    incoordtpt(1) = ryminTpt + CallByName(CallByName(CallByName(CallByName(ActiveDoc1, StringTable.GetString45(), CallType.Get),
                        StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString588(), CallType.Get) 'yerel y noktası oluşturuluyor

                    ' ConvertCoord receives the input pair and the output array, and its return
                    ' value replaces outcoordtpt. Indexes 0 and 1 of the result are then read as
                    ' the converted X and Y, so the call must return at least two elements.
                    outcoordtpt = coord_ozel.ConvertCoord(CInt(CallByName(ActiveDoc1, StringTable.GetString0(), CallType.Get)), sridGCS, incoordtpt, outcoordtpt) 'TÜM KOORDİNATI ÖNCEDEN HESAPLA

                    ' From here rxminTpt and ryminTpt hold converted values and are used only for
                    ' the label strings; the label origins still come from the local vertexler
                    ' positions.
                    rxminTpt = outcoordtpt(0) 'TPT LİDER NOKTALARI YENİDENHESAPLANDI
                    ryminTpt = outcoordtpt(1) 'TPT LİDER NOKTALARI YENİDENHESAPLANDI

                    ' Direction of the last leader segment, from vertexler(1) toward vertexler(2).
                    ' Its unit vector decides both the text rotation and the direction along which
                    ' the texts are pulled back from the end vertex.
                    Dim vect As Vector = Ent.vertexler(1) - Ent.vertexler(2)
                    vect.Lenght()

                    vect = Ent.vertexler(2) - Ent.vertexler(1)
                    'Normalizasyon
                    Dim endvect As Vector = vect.norm

                    'AÇIYI HESAPLAMAK İÇİN
                    Dim angle As Double = GetAngle(New Vector(1, 0, 0), endvect)
                    ' rotAxis is perpendicular to the leader direction in the drawing plane and
                    ' sets the sideways spacing of the three texts. If crossProduct returns
                    ' endvect × (0,0,1), a leader pointing along +X gives endvect (1,0,0) and
                    ' rotAxis (0,-1,0).
                    Dim rotAxis As Vector = endvect.crossProduct(endvect, New Vector(0, 0, 1))

                    Dim textheight As Double = 1.0
                    ' Rotdegis marks a flipped label. The ElseIf below catches angles from 90 up
                    ' to, but not including, 270; angles at or above 270 or below 90 keep their
                    ' value and stay unflipped.
                    Dim Rotdegis As Boolean = False
                    'AÇI 90 ile 270 dereceleri arasında ise 180 derece döndürülüyor
                    If angle >= 270.0 Then
                        Rotdegis = False
                    ElseIf angle >= 90.0 Then
                        ' Adding 180 turns the text so it does not read upside down, and negating
                        ' rotAxis moves the stack to the other side of the leader. With the cross
                        ' product taken as endvect × Z, a leader along -X has rotAxis (0,1,0),
                        ' which becomes (0,-1,0), so its texts land on the +Y side, as they do for
                        ' a leader along +X.
                        angle += 180.0
                        rotAxis *= -1.0
                        Rotdegis = True
                    End If

                    'LİDER TXT TEXT-1 NOKTA YAZDIR
                    DocumentHost.TextObj.textStr = StringTable.GetString899() & Math.Round(rxminTpt, 8)
                    ' The text is regenerated and both bounding boxes refreshed after the string
                    ' changes, so that the width read below reflects the new text rather than the
                    ' previous one.
                    DocumentHost.TextObj.regen()
                    DocumentHost.TextObj.BBoxupdate()
                    DocumentHost.TextObj.BBoxupdate2()

                    'EĞİM AÇI VE EĞİM CLAC
                    DocumentHost.TextObj.Rotation = angle
                    ' The first label's width is stored in textheight and reused for all three
                    ' texts. Pulling each origin back by this width along endvect makes the label
                    ' end near vertexler(2) instead of starting there. For a flipped label the
                    ' value is forced to 0, because after the 180-degree turn the text already
                    ' runs from the origin back over the leader.
                    textheight = CType(DocumentHost.TextObj, Entity).BOundingBox.Width
                    If Rotdegis = True Then
                        textheight = 0.0
                    End If
                    ' Example: with endvect (1,0,0), rotAxis (0,-1,0), a width of 4 and
                    ' vertexler(2) at (10,10), the origin is (10,10) - (0,-3) - (4,0) = (6,13).
                    DocumentHost.TextObj.Origin = Ent.vertexler(2) - (rotAxis * 3) - (endvect * textheight) 'Normalized Direction of the leader'

                    ' The text style is fetched through a late-bound property read that takes one
                    ' argument. The same style object is shared by all three texts in this branch.
                    Dim Style As TextStylesInfo = CType(CallByName(CallByName(ActiveDoc1, StringTable.GetString24(), CallType.Get),
                        StringTable.GetString19(), CallType.Get, StringTable.GetString49()), TextStylesInfo)

                    ' A fresh TextObj copies the scratch object's origin, string and rotation,
                    ' with the rotation carried as the Z component of a vector. The written entity
                    ' therefore no longer depends on DocumentHost.TextObj when that object is
                    ' reused for the next label. Layer, color, line type and line weight come from
                    ' the leader.
                    Dim myEndText As New ObjLib.TextObj(DocumentHost.TextObj.Origin, 7, 0, Ent._Layer, Ent._Color, Ent.MyLineType,
                    Ent._LineWeight, Style, 1.0, DocumentHost.TextObj.textStr, New Vector(0.0, 0.0, DocumentHost.TextObj.Rotation), False)

                    ' Each label is written immediately, so the three TEXT entities appear in the
                    ' file in X, Y, DimText order, before the two LINE entities.
                    dxfsaveEntities_TEXT(file, myEndText)

                    '**********************************************

                    'LİDER TXT TEXT-2 NOKTA YAZDIR
                    DocumentHost.TextObj.textStr = StringTable.GetString900() & Math.Round(ryminTpt, 8)
                    DocumentHost.TextObj.regen()
                    DocumentHost.TextObj.BBoxupdate()
                    DocumentHost.TextObj.BBoxupdate2()
                    DocumentHost.TextObj.Rotation = angle

                    ' The second label sits 1 unit along -rotAxis instead of 3, so the X value, Y
                    ' value and DimText lie in parallel rows at distances 3, 1 and 5 from the end
                    ' vertex. Rotation is set again but the width is not re-measured, so all three
                    ' labels share the first label's pull-back along the leader.
                    DocumentHost.TextObj.Origin = Ent.vertexler(2) - (rotAxis * 1) - (endvect * textheight) 'Normalized Direction of the leader'
                    DocumentHost.TextObj.drawalt()

                    Dim myEndText2 As New ObjLib.TextObj(DocumentHost.TextObj.Origin, 7, 0, Ent._Layer, Ent._Color, Ent.MyLineType,
                    Ent._LineWeight, Style, 1.0, DocumentHost.TextObj.textStr, New Vector(0.0, 0.0, DocumentHost.TextObj.Rotation), False)

                    dxfsaveEntities_TEXT(file, myEndText2)

                    '**********************************************

                    'LİDER TXT TEXT-3 NOKTA YAZDIR
                    'burada metnin kendisini yazıyor sipt nosu yani
                    DocumentHost.TextObj.textStr = Ent.DimText
                    DocumentHost.TextObj.regen()
                    DocumentHost.TextObj.BBoxupdate()
                    DocumentHost.TextObj.BBoxupdate2()
                    DocumentHost.TextObj.Rotation = angle

                    ' DimText is taken from the entity as is. Whatever its length, it is still
                    ' pulled back by the X label's width, so its end lines up with vertexler(2)
                    ' only when both strings have the same width.
                    DocumentHost.TextObj.Origin = Ent.vertexler(2) - (rotAxis * 5) - (endvect * textheight) 'Normalized Direction of the leader'
                    DocumentHost.TextObj.drawalt()

                    Dim myEndText3 As New ObjLib.TextObj(DocumentHost.TextObj.Origin, 7, 0, Ent._Layer, Ent._Color, Ent.MyLineType,
                    Ent._LineWeight, Style, 1.0, DocumentHost.TextObj.textStr, New Vector(0.0, 0.0, DocumentHost.TextObj.Rotation), False)

                    dxfsaveEntities_TEXT(file, myEndText3)

                    '********************************************** çizgiler kodu yazıyor

                    'LİDER TXT LİNE NOKTA YAZDIR
                    Dim myline As New ObjLib.Line With {._Layer = Ent._Layer, ._Color = Ent._Color}
                    'LİNE İÇİN İKİNCİ ORİGİN NOKTALARI OLUŞTUR
                    Dim x1 = Ent.points(0).Location.X
                    Dim y1 = Ent.points(0).Location.Y
                    Dim x2 = Ent.points(1).Location.X
                    Dim y2 = Ent.points(1).Location.Y
                    Dim x3 = Ent.points(2).Location.X
                    Dim y3 = Ent.points(2).Location.Y
                    ' The two lines use the raw points(0) to points(2) positions with Z forced to
                    ' 0. Neither the document offset nor the coordinate conversion applied to the
                    ' label values is added here.
                    myline.StartPt = New Vector(x1, y1, 0.0)
                    myline.EndPt = New Vector(x2, y2, 0.0)

                    dxfsaveEntities_LINE(file, myline)

                    ' The same Line object is reused for the second segment. This works because
                    ' the first segment has already been written by the time its endpoints are
                    ' overwritten.
                    myline.StartPt = New Vector(x2, y2, 0.0)
                    myline.EndPt = New Vector(x3, y3, 0.0)

                    dxfsaveEntities_LINE(file, myline)
                ' Case 4 mirrors case 3 step for step except for how the X and Y label values are
                ' produced, so layout changes must be made in both branches to keep the two leader
                ' types consistent.
                Case 4

                    'SÖZEL KONUM NOTU YAZDIR----TXT 3---------
                    Dim vect As Vector = Ent.vertexler(1) - Ent.vertexler(2)
                    Dim ValVec As Double = vect.Lenght()

                    vect = Ent.vertexler(2) - Ent.vertexler(1)

                    'Normalizasyon
                    Dim endvect As Vector = vect.norm

                    Dim angle As Double = GetAngle(New Vector(1, 0, 0), endvect)
                    Dim rotAxis As Vector = endvect.crossProduct(endvect, New Vector(0, 0, 1))

                    Dim textheight As Double = 1.0
                    Dim Rotdegis As Boolean = False
                    If angle >= 270.0 Then
                        Rotdegis = False
                    ElseIf angle >= 90.0 Then
                        angle += 180.0
                        rotAxis *= -1.0
                        Rotdegis = True
                    End If
                    'LİDER TXT TEXT-1 NOKTA YAZDIR
                    'TXT-1 FOR TPT VALUES
                    Dim x As Double = Ent.points(0).Location.X + CallByName(CallByName(CallByName(CallByName(ActiveDoc1, StringTable.GetString45(), CallType.Get),
                        StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get)
                    Dim y As Double = Ent.points(0).Location.Y + CallByName(CallByName(CallByName(CallByName(ActiveDoc1, StringTable.GetString45(), CallType.Get),
                        StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString588(), CallType.Get)
                    ' No coordinate conversion is done here. Example: a local X of 12.3456 plus an
                    ' offset X of 1000 gives 1012.3456, shown as 1012.35 after rounding to 2
                    ' decimals.
                    DocumentHost.TextObj.textStr = StringTable.GetString899() & Math.Round(x, 2)
                    DocumentHost.TextObj.regen()
                    DocumentHost.TextObj.BBoxupdate()
                    DocumentHost.TextObj.BBoxupdate2()
                    DocumentHost.TextObj.Rotation = angle
                    textheight = CType(DocumentHost.TextObj, Entity).BOundingBox.Width
                    If Rotdegis = True Then
                        textheight = 0.0
                    End If
                    ' The placement is the same as in case 3: row 3 along -rotAxis, pulled back by
                    ' the measured width, or not pulled back at all when the label was flipped.
                    DocumentHost.TextObj.Origin = Ent.vertexler(2) - (rotAxis * 3) - (endvect * textheight)

                    Dim Style As TextStylesInfo = CType(CallByName(CallByName(ActiveDoc1, StringTable.GetString24(), CallType.Get),
                        StringTable.GetString19(), CallType.Get, StringTable.GetString49()), TextStylesInfo)

                    Dim myEndText As New ObjLib.TextObj(DocumentHost.TextObj.Origin, 7, 0, Ent._Layer, Ent._Color, Ent.MyLineType,
                    Ent._LineWeight, Style, 1.0, DocumentHost.TextObj.textStr, New Vector(0.0, 0.0, DocumentHost.TextObj.Rotation), False)

                    dxfsaveEntities_TEXT(file, myEndText)

                    '**********************************************

                    'LİDER TXT TEXT-2 NOKTA YAZDIR
                    'TXT-2 FOR TPT VALUES
                    DocumentHost.TextObj.textStr = StringTable.GetString900() & Math.Round(y, 2)
                    DocumentHost.TextObj.regen()
                    DocumentHost.TextObj.BBoxupdate()
                    DocumentHost.TextObj.BBoxupdate2()
                    DocumentHost.TextObj.Rotation = angle

                    DocumentHost.TextObj.Origin = Ent.vertexler(2) - (rotAxis * 1) - (endvect * textheight)
                    DocumentHost.TextObj.drawalt()

                    Dim myEndText2 As New ObjLib.TextObj(DocumentHost.TextObj.Origin, 7, 0, Ent._Layer, Ent._Color, Ent.MyLineType,
                    Ent._LineWeight, Style, 1.0, DocumentHost.TextObj.textStr, New Vector(0.0, 0.0, DocumentHost.TextObj.Rotation), False)

                    dxfsaveEntities_TEXT(file, myEndText2)

                    '**********************************************

                    'LİDER TXT TEXT 3 NOKTA YAZDIR

                    DocumentHost.TextObj.textStr = Ent.DimText
                    DocumentHost.TextObj.regen()
                    DocumentHost.TextObj.BBoxupdate()
                    DocumentHost.TextObj.BBoxupdate2()
                    DocumentHost.TextObj.Rotation = angle

                    DocumentHost.TextObj.Origin = Ent.vertexler(2) - (rotAxis * 5) - (endvect * textheight)
                    DocumentHost.TextObj.drawalt()

                    Dim myEndText3 As New ObjLib.TextObj(DocumentHost.TextObj.Origin, 7, 0, Ent._Layer, Ent._Color, Ent.MyLineType,
                    Ent._LineWeight, Style, 1.0, DocumentHost.TextObj.textStr, New Vector(0.0, 0.0, DocumentHost.TextObj.Rotation), False)

                    dxfsaveEntities_TEXT(file, myEndText3)

                    '**********************************************

                    'LİDER TXT LİNE NOKTA YAZDIR

                    Dim myline As New ObjLib.Line With {._Layer = Ent._Layer, ._Color = Ent._Color}

                    Dim x1 As Double = Ent.points(0).Location.X
                    Dim y1 As Double = Ent.points(0).Location.Y
                    Dim x2 As Double = Ent.points(1).Location.X
                    Dim y2 As Double = Ent.points(1).Location.Y
                    Dim x3 As Double = Ent.points(2).Location.X
                    Dim y3 As Double = Ent.points(2).Location.Y

                    'LİNE İÇİN İKİNCİ ORİGİN NOKTALARI OLUŞTUR
                    myline.StartPt = New Vector(x1, y1, 0.0)
                    myline.EndPt = New Vector(x2, y2, 0.0)

                    dxfsaveEntities_LINE(file, myline)

                    myline.StartPt = New Vector(x2, y2, 0.0)
                    myline.EndPt = New Vector(x3, y3, 0.0)

                    dxfsaveEntities_LINE(file, myline)
            End Select
            ' After either branch, the entity's own TextObj string is overwritten with a fixed
            ' string-table value, so this export changes the leader in memory as well as writing
            ' it.
            Ent.TextObj.textStr = StringTable.GetString4()
            ' The early return stops TypeAlt 3 and 4 leaders from also being written as a LEADER
            ' entity by the code below.
            Return 'ELEMANTARKEN BURAYA GİRMİYOR
        End If

        'OLAĞAN ÇALIŞMA DURUMLARINDA BURAYA GİRİYOR
        'DXF OLUŞTURMA İŞLEMİ

        dxfSaveEntities_common(file, Ent1, StringTable.GetString548())
        ' myOffset1 stays a default Vector when SkipDocOffset is True, so the points are written
        ' in local coordinates. Otherwise the offset is the object reached through three
        ' late-bound reads, the same chain the labels above extend with one more read per axis.
        Dim myOffset1 As New Vector()
        If SkipDocOffset = False Then
            myOffset1 = CallByName(CallByName(CallByName(ActiveDoc1, StringTable.GetString45(), CallType.Get),
                StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
        End If
        ' The text origin gets the same offset and projection as the three leader points.
        Dim TextOrg1 As Vector = Ent.TextObj.Origin + myOffset1
        ' All four positions receive the same offset. For example, points(0) at (5,5) with an
        ' offset of (1000,2000) becomes (1005,2005); any Z component of the offset is added too.
        Dim Cp11 As Vector = Ent.points(0).Location + myOffset1
        Dim Cp21 As Vector = Ent.points(1).Location + myOffset1
        Dim Cp31 As Vector = Ent.points(2).Location + myOffset1

        ' Reprojection is nested under the offset test, so with SkipDocOffset True no custom
        ' projection is applied, even when one is active. The transform runs after the offset is
        ' added, so it works on offset coordinates.
        If SkipDocOffset = False Then
            ' When IsCustomProjection is True, TransformCoordinate maps each of the four positions
            ' separately, the text origin included, so the text keeps its place relative to the
            ' leader points.
            If AppHelpers.CoordinateTransform.IsCustomProjection = True Then
                'COORD_SAHA::noktalar sahanın yerel bilgisine göre düzeltiliyor
                Cp11 = AppHelpers.CoordinateTransform.TransformCoordinate(Cp11)
                Cp21 = AppHelpers.CoordinateTransform.TransformCoordinate(Cp21)
                Cp31 = AppHelpers.CoordinateTransform.TransformCoordinate(Cp31)
                TextOrg1 = AppHelpers.CoordinateTransform.TransformCoordinate(TextOrg1)
            End If

        End If

        'file dosyasında çizgilerini ve noktalarını yazdırıyor
        '1.VERTEX NOKTALARI SIRAYLA----------------------------------------
        file.WriteLine(StringTable.GetString554()) : file.WriteLine(StringTable.GetString549())
        ' Lines are written as pairs, a group code line followed by its value, as the DXF text
        ' format requires. Moving a single WriteLine shifts every following code against the wrong
        ' value and corrupts the rest of the entity.
        file.WriteLine(StringTable.GetString901()) : file.WriteLine(StringTable.GetString902())
        file.WriteLine(StringTable.GetString681()) : file.WriteLine(StringTable.GetString247())
        ' The first coordinates written are those of points(2), the last leader point, ahead of
        ' the text origin and the first two points.
        file.WriteLine(StringTable.GetString729()) : file.WriteLine(Replace(Cp31.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString710()) : file.WriteLine(Replace(Cp31.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString732()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString682()) : file.WriteLine(StringTable.GetString903())
        file.WriteLine(StringTable.GetString688()) : file.WriteLine(StringTable.GetString903())
        file.WriteLine(StringTable.GetString904()) : file.WriteLine(StringTable.GetString464())
        file.WriteLine(StringTable.GetString905()) : file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString906()) : file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString907()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString908()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString433()) : file.WriteLine(StringTable.GetString520())
        ' The leader text comes from Ent.TextObj.textStr as is. A string containing line breaks
        ' would split into extra lines and break the code and value pairing.
        file.WriteLine(StringTable.GetString909()) : file.WriteLine(Ent.TextObj.textStr)
        file.WriteLine(StringTable.GetString775()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString713()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString776()) : file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString674()) : file.WriteLine(StringTable.GetString775())
        ' Coordinates go through ToString, which follows the current culture, and then through the
        ' same Replace pair used for every coordinate in this method. New coordinate output should
        ' use the same pattern so that all numbers in the entity are formatted alike. Only X and Y
        ' are written for each position; Z is never output.
        file.WriteLine(StringTable.GetString556()) : file.WriteLine(Replace(TextOrg1.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString700()) : file.WriteLine(Replace(TextOrg1.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString853()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString737()) : file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString738()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString855()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString683()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString684()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString685()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString686()) : file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString910()) : file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString525()) : file.WriteLine(StringTable.GetString911())
        file.WriteLine(StringTable.GetString912()) : file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString913()) : file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString527()) : file.WriteLine(StringTable.GetString911())
        file.WriteLine(StringTable.GetString637()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString830()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString914()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString635()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString915()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString916()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString638()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString917()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString918()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString842()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString919()) : file.WriteLine(StringTable.GetString20())
        'VERTEX NOKTALARI BİTTİ------------------------------------------
        '2.SEG LİNES------------------------------------------------------
        file.WriteLine(StringTable.GetString619()) : file.WriteLine(Replace(Cp11.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        ' points(0) is written here and written again further down, with points(1) between the two
        ' writes.
        file.WriteLine(StringTable.GetString620()) : file.WriteLine(Replace(Cp11.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString621()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString622()) : file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString623()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString624()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString625()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString626()) : file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString627()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString920()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString921()) : file.WriteLine(StringTable.GetString922())
        file.WriteLine(StringTable.GetString433()) : file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString914()) : file.WriteLine(StringTable.GetString520())
        ' points(1) follows, using the same X and Y code pair that was used for points(2) above.
        file.WriteLine(StringTable.GetString729()) : file.WriteLine(Replace(Cp21.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString710()) : file.WriteLine(Replace(Cp21.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString732()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString775()) : file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString713()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString776()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString525()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString681()) : file.WriteLine(StringTable.GetString923())
        file.WriteLine(StringTable.GetString909()) : file.WriteLine(StringTable.GetString924())
        ' points(0) is written a second time with the same code pair.
        file.WriteLine(StringTable.GetString729()) : file.WriteLine(Replace(Cp11.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString710()) : file.WriteLine(Replace(Cp11.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString732()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString527()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString925()) : file.WriteLine(StringTable.GetString665())
        file.WriteLine(StringTable.GetString926()) : file.WriteLine(StringTable.GetString665())
        file.WriteLine(StringTable.GetString927()) : file.WriteLine(StringTable.GetString665())
        file.WriteLine(StringTable.GetString674()) : file.WriteLine(StringTable.GetString928())
        file.WriteLine(StringTable.GetString525()) : file.WriteLine(StringTable.GetString929())
        file.WriteLine(StringTable.GetString910()) : file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString527()) : file.WriteLine(StringTable.GetString930())
        file.WriteLine(StringTable.GetString931()) : file.WriteLine(StringTable.GetString739())
        file.WriteLine(StringTable.GetString912()) : file.WriteLine(StringTable.GetString932())
        file.WriteLine(StringTable.GetString433()) : file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString914()) : file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString682()) : file.WriteLine(StringTable.GetString923())
        file.WriteLine(StringTable.GetString683()) : file.WriteLine(StringTable.GetString903())
        file.WriteLine(StringTable.GetString913()) : file.WriteLine(StringTable.GetString119())
        file.WriteLine(StringTable.GetString933()) : file.WriteLine(StringTable.GetString775())
        file.WriteLine(StringTable.GetString915()) : file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString934()) : file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString905()) : file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString906()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString830()) : file.WriteLine(StringTable.GetString930())
        file.WriteLine(StringTable.GetString635()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString833()) : file.WriteLine(StringTable.GetString930())
        file.WriteLine(StringTable.GetString729()) : file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString710()) : file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString732()) : file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString684()) : file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString907()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString916()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString918()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString935()) : file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString936()) : file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString686()) : file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString643()) : file.WriteLine(StringTable.GetString577())
        ' The method ends after this pair without writing any terminator, so whatever the caller
        ' writes next begins the following entity or section.
        file.WriteLine(StringTable.GetString644()) : file.WriteLine(StringTable.GetString119())
    End Sub

End Class
End Namespace
