' Reads three DXF entity kinds from the group-code/value record stream and turns each into a
' drawing object. An OLE frame's hex-encoded payload is searched for an embedded picture, which
' becomes a textured quad. A polyline is built from its vertex records, and a spline from either
' its fit points or its control points. Each reader first advances with readRecord and then
' consumes records until group code 0, leaving the stream on the record that starts the next
' entity. All three end the same way: choose an ID, optionally project coordinates, then shift by
' BasePoint, register with the current block, or apply a document offset read late-bound.
Imports ObjLib
Imports ObjLib.DocumentHost
Imports App.Text
Imports AppHelpers
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Text
Imports System.IO

Namespace DxfLib
Partial Public Class DxfMain

    ''' <summary>
    ''' Keeps the two corner points (codes 10/20 into slot 0, 11/21 into slot 2 of contours) and
    ''' concatenates every code 310 hex chunk into one byte list; the remaining codes are consumed
    ''' so the loop always advances.
    ''' </summary>
    Public Sub ReadEntity_OLE2FRAME(Ent1 As Line, BlockAktif As Boolean)
        readRecord()

        Dim contours(3) As PolylineVertex

        Dim bArr As New List(Of Byte)

        ' Group code 0 starts the next entity, so the loop stops there without consuming that
        ' record.
        While _groupCode <> 0
            Select Case _groupCode
                Case 10
                    contours(0).Location.X = ParseDouble(_recordValue)
                    readRecord()
                Case 20
                    contours(0).Location.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 11
                    contours(2).Location.X = ParseDouble(_recordValue)
                    readRecord()
                Case 21
                    contours(2).Location.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 71
                    Dim tip As Integer = _recordValue
                    readRecord()
                Case 72
                    Dim sp As String = _recordValue
                    readRecord()
                Case 73
                    Dim sp As String = _recordValue
                    readRecord()
                ' Binary data arrives split across many 310 records; appending them in file order
                ' rebuilds one contiguous payload, e.g. two 254-character records give 254 bytes.
                Case 310
                    'Ä°kili veri
                    bArr.AddRange(HexStringToBytes(_recordValue))
                    readRecord()
                Case Else
                    readRecord()
            End Select
        End While

        ' Objects inside a block definition get ID 0 instead of a fresh global ID.
        Dim NewPID As Integer = GetGlID()
        Dim nentColor As AciColor = Ent1._Color
        If BlockAktif = True Then NewPID = 0

        Dim byteData As Byte() = bArr.ToArray
        ' boy is the horizontal extent and en the height-to-width ratio, e.g. corners (0,0) and
        ' (200,100) give boy 200 and en 0.5; equal X values make boy 0, and since this is Double
        ' division it yields an infinite or NaN ratio rather than an exception.
        Dim boy As Double = Abs(contours(0).Location.X - contours(2).Location.X)
        Dim en As Double = Abs(contours(0).Location.Y - contours(2).Location.Y) / boy

        Dim bmp As Bitmap = Nothing
        ' Byte signatures searched for in the payload to find where a picture starts; the scan
        ' compares only a leading prefix of each.
        Dim tanimlayiciBMP() As Integer = {&H42, &H4D, &H46, &H3F, &H47}
        Dim tanimlayiciBMP_Start() As Integer = {&H42, &H4D, &HBE, &H8F, &H24}
        Dim tanimlayiciJPG() As Integer = {&HFF, &HD8, &HFF, &HE0, &H0}
        Dim tanimlayiciPNG() As Integer = {&H89, &H50, &H4E, &H47, &HD}
        Dim tanimlayiciTIFF() As Integer = {&H49, &H49, &H2A, &H0, &H7E}

        ' -1 means not found; each index keeps only the first offset at which its signature
        ' matched.
        Dim ilkBMP As Integer = -1
        Dim ilkBMP_Start As Integer = -1
        Dim ilkJPG As Integer = -1
        Dim ilkPNG As Integer = -1
        Dim ilkTiff As Integer = -1

        ' The bound Count - 4 keeps byteData(i + 3) in range. Fewer than four bytes means no scan,
        ' so no picture. Only the first match is used.
        For i = 0 To byteData.Count - 4
            If (ilkBMP = -1 AndAlso byteData(i) = tanimlayiciBMP(0) AndAlso byteData(i + 1) = tanimlayiciBMP(1)) Then
                ilkBMP = i
            End If
            If (ilkJPG = -1 AndAlso byteData(i) = tanimlayiciJPG(0) AndAlso byteData(i + 1) = tanimlayiciJPG(1) AndAlso byteData(i + 2) = tanimlayiciJPG(2)) Then
                ilkJPG = i
            End If
            If (ilkPNG = -1 AndAlso byteData(i) = tanimlayiciPNG(0) AndAlso byteData(i + 1) = tanimlayiciPNG(1) AndAlso byteData(i + 2) = tanimlayiciPNG(2) AndAlso byteData(i + 3) = tanimlayiciPNG(3)) Then
                ilkPNG = i
            End If
            If (ilkTiff = -1 AndAlso byteData(i) = tanimlayiciTIFF(0) AndAlso byteData(i + 1) = tanimlayiciTIFF(1) AndAlso byteData(i + 2) = tanimlayiciTIFF(2) AndAlso byteData(i + 3) = tanimlayiciTIFF(3)) Then
                ilkTiff = i
            End If
        Next

        ' The first found offset in this fixed order wins, not the earliest in the data, e.g. a
        ' JPG match at 10 and a PNG match at 5 give a start of 10.
        Dim resimBaslangic As Integer = -1
        If (ilkBMP > -1) Then
            resimBaslangic = ilkBMP
        ElseIf (ilkBMP_Start > -1) Then
            resimBaslangic = ilkBMP_Start
        ElseIf (ilkJPG > -1) Then
            resimBaslangic = ilkJPG
        ElseIf (ilkPNG > -1) Then
            resimBaslangic = ilkPNG
        ElseIf (ilkTiff > -1) Then
            resimBaslangic = ilkTiff
        End If
#Disable Warning BC42016 ' Dönüşüm örtük olarak "long" denetlenmemiş türü yapıyor.
        'resim dosyası başladıysa
        If (resimBaslangic > -1) Then
            ' Copies everything from the signature to the end of the payload, so any trailing
            ' bytes go to the decoder too, e.g. 1000 bytes with start 120 give an 880-byte array.
            Dim resimBaytlari() As Byte = New Byte(byteData.Count - 1 - resimBaslangic) {}
            For i = resimBaslangic To byteData.Count - 1
                resimBaytlari(i - resimBaslangic) = byteData(i)
            Next i
            Dim st As MemoryStream = New MemoryStream(resimBaytlari)
            ' A payload the Bitmap constructor rejects with ArgumentException leaves bmp Nothing,
            ' so no image is registered and no object is created; other exception types still
            ' propagate.
            Try
                bmp = New Bitmap(st)
            Catch ex As ArgumentException
                bmp = Nothing
            End Try
        ElseIf (resimBaslangic > -1) Then
            'tanımayıcı tespit edildiyse ve bmp ise buna göre en ve boy bilgisi
            Dim en_pixel, boy_pixel As Integer
            en_pixel = CInt(Sqrt((byteData.Length / (en * 4)) - 4840.0#))
            boy_pixel = CInt(en_pixel * en)

            Dim pixelSayac As Double = byteData.Length - (en_pixel * boy_pixel * 4 - 1) - en_pixel / 2 - 3
            bmp = New Bitmap(en_pixel, boy_pixel)
            Dim byteCount As Integer = CInt(pixelSayac)
            For j As Integer = 0 To boy_pixel - 1
                For i As Integer = 0 To en_pixel - 1
                    Dim kolor As Color = Color.FromArgb(byteData(byteCount + 2), byteData(byteCount + 1), byteData(byteCount + 0))
                    byteCount += 4
                    bmp.SetPixel(i, boy_pixel - 1 - j, kolor)
                Next i
            Next j
        End If
#Enable Warning BC42016 ' Dönüşüm örtük olarak "long" denetlenmemiş türü yapıyor.

        ' ortan is the frame centre and ols the four corners relative to it, e.g. corners (0,0)
        ' and (4,2) give centre (2,1) and ols (-2,1), (2,1), (2,-1), (-2,-1).
        Dim ortan As Vector = (contours(0).Location + contours(2).Location) / 2
        Dim ols(3) As Vector
        ols(0) = New Vector(contours(0).Location.X, contours(2).Location.Y, 0) - ortan
        ols(1) = New Vector(contours(2).Location.X, contours(2).Location.Y, 0) - ortan
        ols(2) = New Vector(contours(2).Location.X, contours(0).Location.Y, 0) - ortan
        ols(3) = New Vector(contours(0).Location.X, contours(0).Location.Y, 0) - ortan

        ' Cleared first so that activeImage is non-Nothing afterwards only if this call registered
        ' a picture; the object-building step below depends on that.
        DocumentHost.activeImage = Nothing
        Dim iis3 As New InstalledImageStructure
        ' The name gets a random numeric suffix; registration needs both a decoded bitmap and a
        ' False result from the late-bound lookup on this name, and because And does not
        ' short-circuit, the lookup runs even when bmp is Nothing.
        iis3.imageName = StringTable.GetString162() & CStr(Int(Rnd() * 1000000.0!))
        If (bmp IsNot Nothing) And (CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString161(), CallType.Get), StringTable.GetString157(), CallType.Get, iis3.imageName) = False) Then
            ' Flipped before storing and loading, so the stored image and the texture loaded under
            ' the fresh texture ID share one orientation.
            bmp.RotateFlip(RotateFlipType.Rotate180FlipX)
            iis3.image = bmp
            Dim nextTexID As Integer = GetTextureID()
            iis3.ID = nextTexID

            CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString161(), CallType.Get), StringTable.GetString13(), CallType.Method, iis3, iis3.imageName)
            ObjLib.ImageForm.LoadTexture(bmp, nextTexID)
            DocumentHost.activeImage = iis3.imageName
            ' Only the local reference is dropped; iis3.image still refers to the same bitmap.
            bmp = Nothing
        End If


        If DocumentHost.activeImage IsNot Nothing Then
            Dim imgOls(3) As Vector

            ' One texture coordinate per corner, paired by index with ols.
            imgOls(0) = New Vector(0, 0, 0)
            imgOls(1) = New Vector(1, 0, 0)
            imgOls(2) = New Vector(1, 1, 0)
            imgOls(3) = New Vector(0, 1, 0)

            ' Projection applies to top-level objects always, and to block members only when
            ' _useOffset is set; the centre and each corner offset are transformed separately.
            If (BlockAktif = False) Or _useOffset = True Then
                If CoordinateTransform.IsCustomProjection = True Then
                    ortan = CoordinateTransform.TransformCoordinate(ortan)
                    For i = 0 To ols.Count - 1
                        ols(i) = CoordinateTransform.TransformCoordinate(ols(i))
                    Next
                End If
            End If

            ' Layer, color, line type and weight come from Ent1. addContour appends ols, and the
            ' last contour, which is the one just added, gets imgOls before RegenTriangulate runs.
            Dim img As New Images(NewPID, ortan, ols, imgOls, Ent1._Layer, 1, DocumentHost.activeImage, nentColor, Ent1.MyLineType, Ent1._LineWeight)
            img.addContour(ols)
            img.Contours(img.Contours.Count - 1).TextCoordinate = imgOls
            img.RegenTriangulate()
            ' With _useOffset the object is shifted by -BasePoint and added to Entities here, and
            ' it still goes on to the block or document-offset step below.
            If _useOffset Then
                img.MoveEnd(-BasePoint.X, -BasePoint.Y, 0)
                Entities.Add(img)
            End If

            ' Inside a block the geometry and bounding box are refreshed, and only the handle is
            ' recorded in the current block.
            If BlockAktif = True Then
                img.regen()
                img.BBoxupdate()
                _currentBlock.Objects.Add(img.Handle)
            Else
                ' Otherwise a late-bound property chain on Document is read; when that value is
                ' non-zero, the object is moved by the negated pair of values read from the same
                ' chain.
                If CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) <> 0 Then
                    img.MoveEnd(-CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString168(), CallType.Get), -CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString169(), CallType.Get), 0)
                End If
            End If

            img = Nothing
            iis3 = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Each pair of hex digits becomes one byte and an odd trailing character is dropped, e.g.
    ''' "4D2" yields one byte; an empty string yields an empty array, and a non-hex pair makes
    ''' Convert.ToByte throw FormatException.
    ''' </summary>
    Private Shared Function HexStringToBytes(ByVal Data As String) As Byte()
        Dim byteCount As Integer = Data.Length \ 2
        Dim dataBytes() As Byte = New Byte(byteCount - 1) {}
        For i = 0 To byteCount - 1
            dataBytes(i) = System.Convert.ToByte(Data.Substring(i * 2, 2), 16)
        Next
        Return dataBytes
    End Function

    ''' <summary>
    ''' Reads the POLYLINE header, keeping the closed bit from code 70, then builds one vertex per
    ''' vertex-marker record until the end-sequence marker, then skips that marker's records.
    ''' </summary>
    Public Sub ReadEntity_PolyLine(Ent1 As Line, BlockAktif As Boolean)
        readRecord()

        Dim IsClosed As Boolean = False
        Dim contours(0) As PolylineVertex

        Dim vertices As List(Of PolylineVertex)
        Dim pc As PolylineVertex

        While _groupCode <> 0
            Select Case _groupCode
                Case 38
                    ParseDouble(_recordValue)
                    readRecord()
                Case 30
                    ParseDouble(_recordValue)
                    readRecord()
                Case 39
                    ParseDouble(_recordValue)
                    readRecord()
                Case 70
                    ' HasFlag tests only the Closed bit, so other bits set beside it do not change
                    ' IsClosed.
                    Dim sp3 As PolylineFlag = Val(_recordValue)
                    If sp3.HasFlag(PolylineFlag.Closed) = True Then IsClosed = True
                    readRecord()
                Case 75
                    Dim splineType As Integer = _recordValue
                    readRecord()
                Case 71, 72, 210, 220, 230
                    readRecord()
                Case Else
                    readRecord()
            End Select
        End While

        vertices = New List(Of PolylineVertex)
        ' Compares each record value with the two marker strings; a vertex's records run until the
        ' next group code 0, which is the next marker or the end marker.
        While _recordValue <> StringTable.GetString179()
            If _recordValue = StringTable.GetString178() Then
                readRecord()
                'Read Vertex
                pc = New PolylineVertex
                While _groupCode <> 0
                    Select Case _groupCode
                        Case 5
                            HexToDecimalString(_recordValue)
                            readRecord()
                        Case 8, 62, 420
                            readRecord()
                        Case 6
                            readRecord()
                        Case 10
                            pc.Location.X = ParseDouble(_recordValue)
                            readRecord()
                        Case 20
                            pc.Location.Y = ParseDouble(_recordValue)
                            readRecord()
                        Case 30
                            ' Z is forced to 0 rather than parsed, so every vertex that carries
                            ' code 30 lies in the XY plane.
                            pc.Location.Z = 0
                            readRecord()
                        Case 40, 41, 42
                            readRecord()
                        Case 70, 71, 72, 73, 74
                            readRecord()
                        Case Else
                            readRecord()
                    End Select
                End While
                vertices.Add(pc)
            End If
        End While

        ' Consumes the end-sequence marker and its trailing records up to the next entity.
        readRecord()
        While _groupCode <> 0
            Select Case _groupCode
                Case 5
                    HexToDecimalString(_recordValue)
                    readRecord()
                Case 8
                    readRecord()
                Case Else
                    readRecord()
            End Select
        End While

        ' contours is replaced by the collected vertices, so a sequence with no vertices yields a
        ' zero-length array.
        contours = vertices.ToArray
        vertices = Nothing

        Dim NewPID As Integer = GetGlID()
        Dim nentColor As AciColor = Ent1._Color
        If BlockAktif = True Then NewPID = 0
        If (BlockAktif = False) Or _useOffset = True Then
            If CoordinateTransform.IsCustomProjection = True Then
                For i = 0 To contours.Count - 1
                    contours(i).Location = CoordinateTransform.TransformCoordinate(contours(i).Location)
                Next
            End If
        End If


        ' The closed state comes from the header flag; the line type scale is copied after
        ' construction.
        Dim pline As New PolyLineObj(EntityType.PolyLine, NewPID, contours, IsClosed, Ent1._Layer, nentColor, False, Ent1.MyLineType, Ent1._LineWeight)
        pline._LineTypeScale = Ent1._LineTypeScale

        If _useOffset Then
            pline.MoveEnd(-BasePoint.X, -BasePoint.Y, 0)
            Entities.Add(pline)
        End If
        If BlockAktif = True Then
            pline.regen()
            pline.BBoxupdate()
            _currentBlock.Objects.Add(pline.Handle)
        Else
            If CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) <> 0 Then
                pline.MoveEnd(-CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString168(), CallType.Get), -CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString169(), CallType.Get), 0)
            End If
            ' Only top-level polylines get the current GroupNumber; block members do not.
            pline.GroupNo = GroupNumber
        End If

        pline = Nothing

    End Sub


    ''' <summary>
    ''' Collects fit points (codes 11/21/31) into contours and control points (10/20/30) into
    ''' contours2. Dereceleri, set from code 70, chooses the list: 0 means fit points, 1 means
    ''' control points. The choice is also stored in TypeAlt.
    ''' </summary>
    Public Sub ReadEntity_spline(Ent1 As Line, BlockAktif As Boolean)
        readRecord()
        Dim Dereceleri As Integer = 0
        Dim baglamanoktalari As Integer = 0
        Dim pc As PolylineVertex = Nothing
        Dim perioid As Boolean = False
        Dim contours(0) As PolylineVertex
        Dim counter2 As Integer = 0
        Dim contours2(0) As PolylineVertex
        While _groupCode <> 0
            Select Case _groupCode
                Case 70
                    ' perioid is true when either of the two low bits of code 70 is set, e.g. 9
                    ' And 3 = 1 gives True, while 8 And 3 = 0 gives False.
                    perioid = (CInt(Val(_recordValue)) And 3) <> 0
                    ' Only the exact value 1064 selects fit points; 8 and every other value select
                    ' control points.
                    Select Case Val(_recordValue)
                        Case 8
                            Dereceleri = 1
                        Case 1064
                            Dereceleri = 0
                        Case Else
                            Dereceleri = 1
                    End Select
                    readRecord()
                Case 73    'Kontrol Noktaları
                    ' Resets the array to zero length so the first point grows it to one element
                    ' at index 0; without this reset the initial one-element array takes the first
                    ' point directly.
                    ReDim contours2(-1)
                    readRecord()
                Case 74    'Kurvalama noktaları
                    ReDim contours(-1)
                    readRecord()
                Case 10    'Kontrol Noktaları1
                    ' Code 10 starts a new control point; counter2 is its 1-based number, and the
                    ' array grows by one element once the count passes its length.
                    counter2 += 1
                    pc = New PolylineVertex
                    pc.Location = New Vector
                    pc.Location.X = ParseDouble(_recordValue)
                    If counter2 > contours2.Length Then ReDim Preserve contours2(counter2 - 1)
                    contours2(counter2 - 1) = pc
                    readRecord()
                Case 20
                    ' Y and Z go into the latest point only if one exists, so a 20 or 30 before
                    ' any 10 is ignored.
                    If counter2 > 0 AndAlso counter2 <= contours2.Length Then
                        contours2(counter2 - 1).Location.Y = ParseDouble(_recordValue)
                    End If
                    readRecord()
                Case 30
                    If counter2 > 0 AndAlso counter2 <= contours2.Length Then
                        contours2(counter2 - 1).Location.Z = ParseDouble(_recordValue)
                    End If
                    readRecord()
                Case 11    'Kurvalama noktaları1
                    baglamanoktalari += 1
                    pc = New PolylineVertex
                    pc.Location = New Vector
                    pc.Location.X = ParseDouble(_recordValue)
                    If baglamanoktalari > contours.Length Then ReDim Preserve contours(baglamanoktalari - 1)
                    contours(baglamanoktalari - 1) = pc
                    readRecord()
                Case 21
                    If baglamanoktalari > 0 AndAlso baglamanoktalari <= contours.Length Then
                        contours(baglamanoktalari - 1).Location.Y = ParseDouble(_recordValue)
                    End If
                    readRecord()
                Case 31
                    If baglamanoktalari > 0 AndAlso baglamanoktalari <= contours.Length Then
                        contours(baglamanoktalari - 1).Location.Z = ParseDouble(_recordValue)
                    End If
                    readRecord()
                Case Else
                    readRecord()
            End Select
        End While
        Dim NewPID As Integer = GetGlID()
        Dim nentColor As AciColor = Ent1._Color
        If BlockAktif = True Then NewPID = 0
        ' points refers to the chosen array rather than a copy, so the projection below changes
        ' contours or contours2 in place.
        Dim points(0) As PolylineVertex
        If Dereceleri = 0 Then
            points = contours
        Else
            points = contours2
        End If
        ' Same rule as the other readers: top-level splines are always projected, and block
        ' members only when _useOffset is set.
        If BlockAktif = False Or _useOffset = True Then
            If CoordinateTransform.IsCustomProjection = True Then
                For i = 0 To points.Count - 1
                    points(i).Location = CoordinateTransform.TransformCoordinate(points(i).Location)
                Next
            End If
        End If


        ' perioid is passed as the closed argument, and TypeAlt records which point list the
        ' points came from.
        Dim spline As New Spline(EntityType.Spline, NewPID, points, perioid, Ent1._Layer, nentColor, False, Ent1.MyLineType, Ent1._LineWeight)
        spline._LineTypeScale = Ent1._LineTypeScale
        spline.TypeAlt = Dereceleri

        If _useOffset Then
            spline.MoveEnd(-BasePoint.X, -BasePoint.Y, 0)
            Entities.Add(spline)
        End If
        If BlockAktif = True Then
            spline.regen()
            spline.BBoxupdate()
            _currentBlock.Objects.Add(spline.Handle)
        Else
            If CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) <> 0 Then
                spline.MoveEnd(-CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString168(), CallType.Get), -CallByName(CallByName(CallByName(CallByName(Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString169(), CallType.Get), 0)
            End If
            ' Only top-level splines receive the current GroupNumber.
            spline.GroupNo = GroupNumber
        End If


        spline = Nothing
    End Sub
End Class
End Namespace
