' Writes and reads two sections of a binary drawing file through the Visual Basic FilePut and
' FileGet calls on an already open file number. save_Header2 writes a header section framed by the
' markers 23 and 0, 23, made of numeric tags, each followed by its value. save_linetypes writes
' the linetype section as 10, a count, one record per linetype, then 0, 10. open_linetypes reads
' that section back into Objects and, unless dwgSave is set, rebuilds the document's linetype list
' from it. CheckedBufferLength checks each stored byte length against what is left in the file
' before a buffer is allocated.
Imports System.Text
Imports ObjLib.ObjectSnapType
Imports DotSpatial.Projections
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class SaveFileClass1
    Dim VariableNames As Collection
    Dim shp As Collection
    ''' <summary>
    ''' Receives the linetypes read by open_linetypes, keyed by the id as a string; it must already
    ''' hold a Collection, and a repeated id makes Add throw.
    ''' </summary>
    Dim Objects As Collection
    Dim Classes As Collection
    ''' <summary>
    ''' When True, open_linetypes only fills Objects and leaves the document's linetypes untouched.
    ''' </summary>
    Dim dwgSave As Boolean

    Public Sub save_Header2(ByVal FileNo As Integer, ByVal doc As Object)

        'Header 02
        FilePut(FileNo, 23)
        FilePut(FileNo, 5)

        'Add Draawing properties variable
        Dim DrawingProperties As DrawingProperties = doc.GetDrawingProperties

        'add drawing properties
        FilePut(FileNo, 991)
        FilePut(FileNo, DrawingProperties.DrawingUnits_LTscale)

        ' A missing back color is replaced by black on the properties object itself, so it stays
        ' set after the save.
        If DrawingProperties.BackColor Is Nothing Then DrawingProperties.BackColor = New AciColor(0, 0, 0)
        FilePut(FileNo, 992)
        FilePut(FileNo, DrawingProperties.BackColor.R)

        FilePut(FileNo, 993)
        FilePut(FileNo, DrawingProperties.BackColor.G)

        FilePut(FileNo, 994)
        FilePut(FileNo, DrawingProperties.BackColor.B)

        FilePut(FileNo, 995)
        FilePut(FileNo, DrawingProperties.DrawingUnits_iso)

        FilePut(FileNo, 996)
        ' Tag 997 is never written; each value follows its own tag, so a reader pairs them by tag
        ' rather than by position.
        Dim dmstyleindex As Integer = doc.dmStyleIndex

        FilePut(FileNo, (dmstyleindex))
        FilePut(FileNo, 998)
        Dim FirstViewportid As Integer = doc.FirstViewportid
        FilePut(FileNo, (FirstViewportid))
        FilePut(FileNo, 999)
        Dim HatchAreaColor As Integer = doc.Getdmhatchareacolor
        FilePut(FileNo, (HatchAreaColor))
        FilePut(FileNo, 1000)
        Dim dmCizgiOrnekID As Integer = doc.dmCizgiOrnekID
        FilePut(FileNo, (dmCizgiOrnekID))
        FilePut(FileNo, 1001)

        'add last view size
        Dim DrawingSize As Vector = doc.FirstViewport.DrawingLimits.Min
        FilePut(FileNo, DrawingSize)
        FilePut(FileNo, 1002)

        'add last view size
        DrawingSize = doc.FirstViewport.DrawingLimits.Max
        FilePut(FileNo, DrawingSize)
        FilePut(FileNo, 1003)

        'add last view center
        Dim viewCenter As Vector = doc.FirstViewport.DrawingLimits.Center
        FilePut(FileNo, viewCenter)

        ' Tags 1004 to 1008 are written only when a viewport is active, so a reader must accept a
        ' header that goes straight from the 1003 value to the 0, 23 end marker.
        If ActiveMainform1.ActiveViewport Is Nothing = False Then
            'add camera view Location X
            FilePut(FileNo, 1004)
            Dim Camera As Double = ActiveMainform1.ActiveViewport.CameraLocationX
            FilePut(FileNo, Camera)
            'add camera view Location Y
            FilePut(FileNo, 1005)
            Camera = ActiveMainform1.ActiveViewport.CameraLocationY
            FilePut(FileNo, Camera)

            FilePut(FileNo, 1006)
            Dim ViewStyle As Integer = ActiveMainform1.ActiveViewport.ViewStyle
            FilePut(FileNo, ViewStyle)
            Dim viewstyle_ As Integer = 0

            ' Maps the dimension style name to an index from 0 to 7; a name matching none of the
            ' cases keeps the default 0, the same as the basic style.
            Select Case doc.dmDimStyleName
                Case BasicDimstyle.Name
                    viewstyle_ = 0
                Case ArkitekturDimStyle.Name
                    viewstyle_ = 1
                Case MekanikDimStyle.Name
                    viewstyle_ = 2
                Case ConstructionDimStyle.Name
                    viewstyle_ = 3
                Case MusicDimStyle.Name
                    viewstyle_ = 4
                Case SpectrumDimStyle.Name
                    viewstyle_ = 5
                Case ElectronikDimStyle.Name
                    viewstyle_ = 6
                Case EmptyDimstyle.Name
                    viewstyle_ = 7

            End Select

            FilePut(FileNo, 1007)
            FilePut(FileNo, viewstyle_)

            FilePut(FileNo, 1008)
            Dim EnableMeasurementWhileDrawing As Boolean = ActiveDoc1.EnableMeasurementWhileDrawing
            FilePut(FileNo, (EnableMeasurementWhileDrawing))


        End If



        'End section
        FilePut(FileNo, 0)
        FilePut(FileNo, 23)

    End Sub
    Public Sub save_linetypes(ByVal FileNo As Integer, ByVal doc As Object)

        FilePut(FileNo, 10)
        ' The count is written before the records, and open_linetypes reads it right after the
        ' leading 10 marker.
        Dim Count As Integer = doc.CizgiTipleri.Count()
        FilePut(FileNo, Count)
        Dim Counter As Integer = 0

        For Each CizgiTipi As CizgiTipi In doc.CizgiTipleri
            Counter += 1
            ' Ids are renumbered 1 to n in enumeration order and stored back on the document's
            ' linetypes, so any older ids are replaced.
            CizgiTipi.id = Counter
            Dim StringName As Byte() = System.Text.Encoding.UTF8.GetBytes(CizgiTipi.name + vbCrLf)
            ' Lengths are stored as byte count minus one because the reader sizes arrays by upper
            ' bound; for the name "A", "A" plus CrLf is 3 bytes, 2 is written, and the reader's
            ' buf(2) holds 3 bytes. A name is never shorter than its CrLf, so a stored length is
            ' at least 1 and never clashes with the 0 terminator.
            Dim CizgiTipiNameL As Integer = StringName.Count - 1
            If CizgiTipi.description = BlokAciklama Then CizgiTipi.description = vbCrLf
            ' Short or placeholder descriptions become CrLf, which the reader's Trim turns back
            ' into an empty string.
            If CizgiTipi.description.Length < 2 Then CizgiTipi.description = vbCrLf
            Dim StringDescription As Byte() = System.Text.Encoding.UTF8.GetBytes(CizgiTipi.description + vbCrLf)
            Dim CizgiTipiDescriptionL As Integer = StringDescription.Count - 1

            Dim textSegment As String = BlokAciklama
            Dim StringSegment As Byte()
            Dim CizgiTipiSegmentL As Integer

            If (CizgiTipi.segments Is Nothing) = False Then
                For SegmentIndex As Integer = 1 To CizgiTipi.segments.Count
                    Dim Item As CizgiTipiSegType = CizgiTipi.segments(SegmentIndex)

                    ' Every segment except the last ends with a separator; the last gets a
                    ' different closing piece, so the string has no trailing separator.
                    If SegmentIndex <> CizgiTipi.segments.Count Then
                        If Item.type = CizgiTipiSegmentType.Cizgi Then
                            ' Commas are turned into dots so numbers written under a comma-decimal
                            ' culture are stored with a dot.
                            textSegment = textSegment + Replace(Trim(Item.length), ComaChar, DotChar, 1, -1, CompareMethod.Binary) + DoubleBlock
                        Else
                            ' A text segment without a style is given the active document's
                            ' default text style, and that change stays on the segment.
                            If Item.TextStyle Is Nothing Then Item.TextStyle = ActiveDoc1.TextStyles(TextStyleBlockName)
                            textSegment += TextBlock + Item.text + ComaChar + Item.TextStyle.Name + ObjectTypeName + Replace(Item.scale, ComaChar, DotChar, 1, -1, CompareMethod.Binary) + TextStyleAciklama + Replace(Item.rotation, ComaChar, DotChar, 1, -1, CompareMethod.Binary) + dmCizgiTipiTipi + Replace(Item.offset.X, ComaChar, DotChar, 1, -1, CompareMethod.Binary) + BlokTipi + Replace(Item.offset.Y, ComaChar, DotChar, 1, -1, CompareMethod.Binary) + dmCizgiTipiNAme
                        End If
                    Else
                        If Item.type = CizgiTipiSegmentType.Cizgi Then
                            textSegment += Replace(Trim(Item.length), ComaChar, DotChar, 1, -1, CompareMethod.Binary)
                        Else
                            If Item.TextStyle Is Nothing Then Item.TextStyle = ActiveDoc1.TextStyles(TextStyleBlockName)
                            textSegment = textSegment + TextBlock + Item.text + ComaChar + Item.TextStyle.Name + ObjectTypeName + Replace(Item.scale, ComaChar, DotChar, 1, -1, CompareMethod.Binary) + TextStyleAciklama + Replace(Item.rotation, ComaChar, DotChar, 1, -1, CompareMethod.Binary) + dmCizgiTipiTipi + Replace(Item.offset.X, ComaChar, DotChar, 1, -1, CompareMethod.Binary) + BlokTipi + Replace(Item.offset.Y, ComaChar, DotChar, 1, -1, CompareMethod.Binary) + DimCiz
                        End If
                    End If
                Next
            End If

            ' A linetype with no segments still writes a non-empty marker string instead of the
            ' bare starting value.
            If textSegment = BlokAciklama Then textSegment = NewTextLine


            StringSegment = System.Text.Encoding.UTF8.GetBytes(textSegment + vbCrLf)
            CizgiTipiSegmentL = StringSegment.Count - 1

            FilePut(FileNo, CizgiTipiNameL)
            FilePut(FileNo, StringName)

            FilePut(FileNo, CizgiTipiDescriptionL)
            FilePut(FileNo, StringDescription)

            FilePut(FileNo, CizgiTipiSegmentL)
            FilePut(FileNo, StringSegment)

            ' The 1 is read back and discarded by open_linetypes before it reads the id.
            FilePut(FileNo, 1)
            FilePut(FileNo, CizgiTipi.id)
        Next

        ' The 0 is read by the reader as a name length and ends its loop; the 10 that follows is
        ' then consumed there.
        FilePut(FileNo, 0)
        FilePut(FileNo, 10)
    End Sub

    Public Sub open_linetypes(ByVal Fileno As Integer, ByVal doc As Object)

        ' Starting at 10 only makes the loop run; Count is then reused for every length the loop
        ' reads.
        Dim Count As Integer = 10

        Dim Counter As Integer = 0
        FileGet(Fileno, Counter)

        Do Until Count = 0

            Dim CizgiTipi As New CizgiTipi
            With CizgiTipi
                FileGet(Fileno, Count)
                ' The check runs before the test for 0, so the terminator also needs one byte
                ' left; the trailing 10 marker supplies it.
                Dim buf(CheckedBufferLength(Fileno, Count)) As Byte
                If Count = 0 Then
                    FileGet(Fileno, Counter)
                    Exit Do

                End If
                FileGet(Fileno, buf)
                ' Trim drops the CrLf that save_linetypes appended to the name.
                .name = System.Text.Encoding.UTF8.GetString(buf).Trim
                FileGet(Fileno, Count)
                Dim bufDesc(CheckedBufferLength(Fileno, Count)) As Byte
                FileGet(Fileno, bufDesc)
                .description = System.Text.Encoding.UTF8.GetString(bufDesc).Trim

                FileGet(Fileno, Count)
                Dim bufSement(CheckedBufferLength(Fileno, Count)) As Byte

                FileGet(Fileno, bufSement)
                .segments = New Collection

                Dim Segments As String = System.Text.Encoding.UTF8.GetString(bufSement).Trim
                If Segments.Trim <> BlokAciklama Then

                    ' The segment string is parsed back into .segments, and .Lenght then becomes
                    ' the sum of the absolute segment lengths.
                    LineTypeForm.CizgiTipiStringSegmentEkle(Segments, 1, .segments)

                    For Each CizgiTipiSeg As CizgiTipiSegType In .segments
                        .Lenght += Math.Abs(CizgiTipiSeg.length)
                    Next
                End If

                FileGet(Fileno, Count)

                FileGet(Fileno, .id)

            End With
            Me.Objects.Add(CizgiTipi, CizgiTipi.id.ToString)
        Loop
        If dwgSave = False Then
            ' Only the linetypes read from this file remain in the document after this point.
            doc.CizgiTipleri.Clear()
            ' When exactly one linetype was read, the three built-in linetypes with ids 1, 2 and 3
            ' are added before the ones from the file, if they are not already present.
            If Objects.Count = 1 Then
                If doc.CizgiTipleri.TurToplamSaye(SolidLineName) = False Then
                    Dim myTip As New CizgiTipi
                    myTip.name = SolidLineName
                    myTip.LineTypeScale = 1
                    myTip.segments = New Collection
                    myTip.description = BlokAciklama
                    myTip.id = 1
                    doc.CizgiTipleri.Add(myTip, SolidLineName)
                    myTip = Nothing
                End If
                If doc.CizgiTipleri.TurToplamSaye(Dash4_04_16LineName) = False Then
                    Dim myTip As New CizgiTipi
                    myTip.name = Dash4_04_16LineName
                    myTip.LineTypeScale = 1
                    myTip.segments = New Collection
                    myTip.description = BlokAciklama
                    myTip.id = 2
                    doc.CizgiTipleri.Add(myTip, Dash4_04_16LineName)
                    myTip = Nothing
                End If
                If doc.CizgiTipleri.TurToplamSaye(Dash16_08_16LineName) = False Then
                    Dim myTip As New CizgiTipi
                    myTip.name = Dash16_08_16LineName
                    myTip.LineTypeScale = 1
                    myTip.segments = New Collection
                    myTip.description = BlokAciklama
                    myTip.id = 3
                    doc.CizgiTipleri.Add(myTip, Dash16_08_16LineName)
                    myTip = Nothing
                End If
            End If

            For Each item As CizgiTipi In Objects
                doc.CizgiTipleri.TipEkle(item, item.name)
            Next
        End If

    End Sub

    Private Shared Function CheckedBufferLength(ByVal Fileno As Integer, ByVal Length As Integer) As Integer
        ' Seek gives the 1-based position of the next byte, so with LOF 100 and Seek 91 there are
        ' 10 bytes left.
        Dim Remaining As Long = LOF(Fileno) - Seek(Fileno) + 1
        ' A stored length n needs n plus 1 bytes; in the example above, 9 passes and 10 throws. A
        ' negative value from a damaged file throws before any array is allocated.
        If Length < 0 OrElse CLng(Length) + 1 > Remaining Then
            Throw New System.IO.InvalidDataException()
        End If
        Return Length
    End Function


End Class
