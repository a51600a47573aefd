' Reads block definitions and pages from a file opened for FileGet/FilePut, writes pages back, and
' declares the Ver1 record layouts used by these reads. Each section is a run of records that each
' start with a length Integer. A 0 length ends the run and is followed by one more Integer, which
' is read and discarded. open_Blocks gathers blocks in the blokListesi field and then merges them
' into doc.BlockCollection. open_pages builds pages, fills doc.Sayfalar and sets the active page,
' viewport and drawing, but when cji is set it only moves the file position past each page and
' leaves doc untouched.
Partial Public Class SaveFileClass0

    ''' <summary>
    ''' Holds the blocks read so far, keyed by the text of their ID, so a later record whose ID is
    ''' already present is dropped. open_Blocks adds to this field but never resets it.
    ''' </summary>
    Private blokListesi As Collection
    ''' <summary>
    ''' Reads block records until a terminator, a bad length or an exception, converts each to a
    ''' Block, then adds to doc.BlockCollection those whose Name is not already a key there. Each
    ''' record is a name-length Integer, a category-length Integer, then a Ver1Block.
    ''' </summary>
    Public Sub open_Blocks(ByVal Fileno As Integer, ByVal doc As Object)

        ' The value only needs to be non-zero so that the While test admits the first pass; the
        ' real value comes from the first read inside the loop.
        Dim patikaTuru As Integer = 14
        Dim sonTur As Integer = 0
        ' This is the leading Integer of the section, which is read and not used further here.
        FileGet(Fileno, sonTur)
        While Not patikaTuru = 0
            Try
                Dim _Object As Ver1Block = Nothing
                FileGet(Fileno, patikaTuru)
                ' A name length of 0 is the section terminator, so the trailing Integer after it
                ' is consumed and the position ends up past the section. A length above 10000 is
                ' handled the same way.
                If patikaTuru = 0 Or patikaTuru > 10000 Then
                    FileGet(Fileno, sonTur)
                    Exit While
                End If
                ' ReDim x(n) gives n+1 elements, so a name length of 5 makes a 6-byte array. Both
                ' byte arrays are sized before the structure read, which depends on their sizes.
                ReDim _Object.Name(patikaTuru)
                FileGet(Fileno, patikaTuru)
                ' Unlike the name length, the category length is checked against the bytes left in
                ' the file. If the check fails, reading ends without consuming a trailing Integer.
                If Not KalanUzunlugaSigar(Fileno, patikaTuru) Then Exit While
                ReDim _Object.Cathegory(patikaTuru)
                FileGet(Fileno, _Object)

                Dim blckObje As Block = New Block
                ' The byte arrays are decoded as UTF-8, and Trim removes surrounding whitespace
                ' from the resulting text.
                blckObje.Name = System.Text.Encoding.UTF8.GetString(_Object.Name).Trim()
                blckObje.Cathegory = System.Text.Encoding.UTF8.GetString(_Object.Cathegory).Trim()

                blckObje.ID = _Object.ID
                blckObje.Fixscale = _Object.Fixscale
                blckObje.Scale = _Object.Scale
                blckObje.FixsHeight = _Object.FixsHeight
                blckObje.Origin = _Object.Origin
                ' Collection.Contains tests the string key, so for a duplicate ID the first record
                ' read is kept.
                If Not blokListesi.Contains(blckObje.ID.ToString) Then blokListesi.Add(blckObje, blckObje.ID.ToString)


            Catch ex As Exception
                ' The error is shown and reading stops, since the position may no longer be at a record.
                MsgBox(ex.Message)
                Exit While
            End Try
        End While
        If Not cji Then doc.BlockCollection.OnAra()
        ' Blocks are merged by Name rather than by ID. Two IDs that share one name leave only the
        ' first in doc.BlockCollection, and a name already present in the document keeps its
        ' existing block.
        For Each blok As Block In blokListesi
            If doc.BlockCollection.ContainsKey(blok.Name) = False Then
                doc.BlockCollection.Add(blok, blok.Name)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes 4 and the page count. Then, for each page, it writes a name length, the
    ''' NUL-terminated UTF-8 name, the constant 1, a new id and the view settings of the page's
    ''' active viewport. It ends with 0 and 4.
    ''' </summary>
    Public Sub save_pages(ByVal Fileno As Integer, ByVal doc As Object)


        Dim sayfaNo As Integer = doc.Sayfalar.Count
        FilePut(Fileno, 4)
        FilePut(Fileno, sayfaNo)

        Dim tp = 0

        For Each sh As SayfaStructure In doc.Sayfalar.Values
            ' The appended NUL and ts = byte count minus one match the reader, which allocates
            ' length+1 bytes. For example, "A1" encodes to 3 bytes, ts is 2, and open_pages' array
            ' with upper bound 2 holds exactly those 3 bytes.
            Dim SA = System.Text.UTF8Encoding.UTF8.GetBytes(sh.SayfaAdi & vbNullChar)
            Dim ts = SA.Count - 1
            FilePut(Fileno, ts)
            FilePut(Fileno, SA)
            ' open_pages reads this value into its loop variable, so it must be non-zero or
            ' reading would stop after this page.
            FilePut(Fileno, 1)
            ' The id written for each page is this counter, numbered 1, 2, 3 and so on in the
            ' enumeration order of doc.Sayfalar.Values, not whatever id the page held before.
            tp += 1
            sh.id = tp

            FilePut(Fileno, sh.id)

            ' Slot 0 receives the active viewport so that its settings are the ones written, and
            ' open_pages makes slot 0 the active viewport again.
            sh.ViewPort(0) = sh.activeViewPort
            FilePut(Fileno, sh.ViewPort(0).PanPt)
            FilePut(Fileno, sh.ViewPort(0).ScaleFactor)
            FilePut(Fileno, sh.ViewPort(0).RotationAngle)
            Dim vw As Integer = 0
            ' View is passed through an Integer so that the file holds the Integer that open_pages
            ' reads back into an Integer.
            vw = sh.ViewPort(0).View
            FilePut(Fileno, vw)
            FilePut(Fileno, sh.ViewPort(0).BORDER)
            FilePut(Fileno, sh.ViewPort(0).Wireframe)
            ' VirtualPan is copied into GMapPan before writing, and open_pages copies GMapPan back
            ' into VirtualPan after reading.
            sh.ViewPort(0).GMapPan = sh.ViewPort(0).VirtualPan
            FilePut(Fileno, sh.ViewPort(0).GMapPan)

        Next

        ' Writes the terminator: 0 ends the page run, and 4 is the trailing Integer that
        ' open_pages consumes after it.
        FilePut(Fileno, 0)
        FilePut(Fileno, 4)
    End Sub
    ''' <summary>
    ''' Reads page records until a 0 name length and builds a SayfaStructure for each. When cji is
    ''' false, each page gets viewport slot 0 filled from the file, new layer and selection
    ''' collections and default drawing settings. The pages are then added to doc.Sayfalar by name,
    ''' and the first one becomes active.
    ''' </summary>
    Public Sub open_pages(ByVal Fileno As Integer, ByVal doc As Object)

        If Not cji Then doc.Sayfalar.OnAra()
        ' The value only needs to be non-zero so that the While test admits the first pass.
        Dim SayNo As Integer = 4
        Dim sonTur As Integer = 0
        FileGet(Fileno, sonTur)
        Dim tmpVector As Vector
        Dim tmpBoolean As Boolean
        While Not SayNo = 0
            FileGet(Fileno, SayNo)
            ' On the 0 terminator the trailing Integer is consumed before leaving, mirroring the 0
            ' and 4 written by save_pages.
            If SayNo = 0 Then FileGet(Fileno, sonTur) : Exit While
            ' A bad name length throws InvalidDataException, which leaves this method entirely
            ' instead of just ending the loop as open_Blocks does.
            If Not KalanUzunlugaSigar(Fileno, SayNo) Then Throw New System.IO.InvalidDataException("Invalid page name length.")
            ' Upper bound SayNo gives SayNo+1 bytes, which matches the NUL-inclusive count written
            ' by save_pages.
            Dim sayfaadıString(SayNo) As Byte
            Dim yenisayfa As New SayfaStructure
            FileGet(Fileno, sayfaadıString)
            ' Trailing NUL characters are removed first, then whitespace.
            yenisayfa.SayfaAdi = System.Text.Encoding.UTF8.GetString(sayfaadıString).Trim(ChrW(0)).Trim()
            ' The constant written after the name lands in SayNo. Because the While test checks
            ' SayNo, a 0 here would end the loop after this page without the terminator handling.
            FileGet(Fileno, SayNo)
            FileGet(Fileno, yenisayfa.id)
            If Not cji Then
                createViewPort(doc, yenisayfa)
                ' The viewport fields are read into slot 0 in the same order save_pages wrote
                ' them.
                FileGet(Fileno, yenisayfa.ViewPort(0).PanPt)
                FileGet(Fileno, yenisayfa.ViewPort(0).ScaleFactor)
                FileGet(Fileno, yenisayfa.ViewPort(0).RotationAngle)
                Dim vw As Integer = 0
                FileGet(Fileno, vw)
                yenisayfa.ViewPort(0).View = vw
                FileGet(Fileno, yenisayfa.ViewPort(0).BORDER)
                FileGet(Fileno, yenisayfa.ViewPort(0).Wireframe)

                FileGet(Fileno, yenisayfa.ViewPort(0).GMapPan)
                yenisayfa.ViewPort(0).VirtualPan = yenisayfa.ViewPort(0).GMapPan
            Else
                ' When cji is set, the same fields are read into throwaway variables in the same
                ' order, only to move the file position to the next record.
                FileGet(Fileno, tmpVector)

                FileGet(Fileno, tmpVector)

                FileGet(Fileno, tmpVector)
                Dim vw As Integer = 0
                FileGet(Fileno, vw)

                FileGet(Fileno, tmpBoolean)
                FileGet(Fileno, tmpBoolean)

                FileGet(Fileno, tmpVector)

            End If
            ' SayfaIdCounter is raised to id + 1 only when a loaded id reaches or exceeds it.
            If Not cji AndAlso yenisayfa.id >= doc.SayfaIdCounter Then doc.SayfaIdCounter = yenisayfa.id + 1
            If Not cji Then
                ' Each loaded page starts with empty layer and selection collections, ACI colour
                ' index 256, ByLayer line weight and a line-type scale of 1.0. None of these
                ' values are stored in the page record.
                yenisayfa.LayerCollection = New Dictionary(Of String, Layers)
                yenisayfa.SecilenCizgiler = New List(Of IntPtr)
                yenisayfa.SecilenCizgiler2 = New List(Of Entity)
                yenisayfa.ActiveColorIndex = New AciColor(256)
                yenisayfa.ActiveLineWeight = LineWeight.ByLayer
                yenisayfa.ActiveLineTypeScale = 1.0
                D.Add(yenisayfa, yenisayfa.id.ToString)
            End If

        End While
        If Not cji Then
            ' Each collected page is trimmed, added to doc.Sayfalar under its name and given slot
            ' 0 as its active viewport. This matches save_pages, which wrote the active viewport
            ' into that slot.
            For Each sayfa As SayfaStructure In D
                sayfa.SayfaAdi = sayfa.SayfaAdi.Trim

                doc.Sayfalar.Add(sayfa.SayfaAdi, sayfa)
                sayfa.activeViewPortSay = 0
                sayfa.activeViewPort = sayfa.ViewPort(0)
            Next
            Dim savfaCoLL As Dictionary(Of String, SayfaStructure) = doc.Sayfalar()
            ' The first page in the dictionary's enumeration order becomes active, its drawing
            ' becomes doc.Cizimler, and item 0 of gorunenList becomes aktifCizim. At least one
            ' page must have been loaded for this to work.
            doc.AktifSayfa = savfaCoLL.Values(0).SayfaAdi
            doc.Cizimler = doc.Sayfalar.Item(doc.AktifSayfa)
            doc.CizimAgaci.aktif_cizim = 0
            doc.CizimAgaci.aktifCizim = doc.CizimAgaci.gorunenList(0)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the length is non-negative and an array of length+1 bytes fits in what
    ''' remains of the file. Seek is the 1-based next position, so LOF - Seek + 1 is the number of
    ''' bytes left. With LOF 100 and Seek 91, 10 bytes remain, so a length of 9 passes and a length
    ''' of 10 fails.
    ''' </summary>
    Private Shared Function KalanUzunlugaSigar(ByVal Fileno As Integer, ByVal uzunluk As Integer) As Boolean
        Return uzunluk >= 0 AndAlso CLng(uzunluk) < LOF(Fileno) - Seek(Fileno) + 1
    End Function

    ''' <summary>
    ''' The Ver1 structures are record layouts that are read and written field by field in
    ''' declaration order, so reordering, adding or retyping a field changes the file format.
    ''' Ver1AciColor is the colour value nested inside the entity layouts.
    ''' </summary>
    Public Structure Ver1AciColor
        Dim i As Short
        Dim R As Byte
        Dim G As Byte
        Dim B As Byte
        Dim T As Boolean
    End Structure

    ''' <summary>
    ''' Has the same fields as Ver1Circle, with EndAngle and StartAngle inserted after Radius.
    ''' </summary>
    Public Structure Ver1Arc
        Dim ID As Integer
        Dim HandleNo As Integer
        Dim Center As Vector
        Dim Radius As Double
        Dim EndAngle As Double
        Dim StartAngle As Double
        Dim Type As Integer
        Dim Layer As Integer
        Dim LineType As Integer
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Integer
        Dim owner As Integer
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Border As Boolean
        Dim Filled As Boolean
        Dim Fillcolor As Ver1AciColor
    End Structure

    Public Structure Ver1AttributeYapi
        Dim Type1 As Integer
        Dim InsertPt As Vector

        Dim Name As Byte()
        Dim DefaultValue As Byte()
        Dim Promt As Byte()

        Dim TextStyle As Integer
        Dim TextJustification As Integer
        Dim TextHeight As Double
        Dim TextRotation As Double
        Dim Invisible As Boolean
        Dim Verify As Boolean
        Dim Lock As Boolean
        Dim Constant As Boolean

        Dim ID As Integer
    End Structure

    ''' <summary>
    ''' This layout is read by open_Blocks after the two length Integers, and its Name and Cathegory
    ''' arrays must be sized before that read.
    ''' </summary>
    Public Structure Ver1Block
        Dim Name() As Byte
        Dim Cathegory() As Byte
        Dim ID As Integer
        Dim Fixscale As Boolean
        Dim Scale As Vector
        Dim FixsHeight As Double
        Dim Origin As Vector
    End Structure

    Public Structure Ver1Camera
        Dim ID As Integer
        Dim HandleNo As Integer
        Dim Points() As Vector
        Dim Faces() As Vector
        Dim Name As Byte()
        Dim center As Vector
        Dim matrix() As Single
        Dim Type As Integer
        Dim Layer As Integer
        Dim LineType As Integer
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim owner As Integer
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim SurfaceID As Integer
        Dim Smooth As Boolean
        Dim ArmaturTypeID As Integer
        Dim ObjPhysicsID As Integer
        Dim Position As Vector
        Dim Forward As Vector
        Dim Up As Vector
        Dim Right As Vector
        Dim Zoom As Double
    End Structure

    Public Structure Ver1Circle
        Dim ID As Integer
        Dim HandleNo As Integer
        Dim Center As Vector
        Dim Radius As Double
        Dim Type As Integer
        Dim Layer As Integer
        Dim LineType As Integer
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Integer
        Dim owner As Integer
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Border As Boolean
        Dim Filled As Boolean
        Dim Fillcolor As Ver1AciColor
    End Structure

    ''' <summary>
    ''' Differs from Ver1Circle only by alpha between kalinlik and Border, so the two layouts are
    ''' not interchangeable on disk.
    ''' </summary>
    Public Structure Ver1Circle2
        Dim ID As Integer
        Dim HandleNo As Integer
        Dim Center As Vector
        Dim Radius As Double
        Dim Type As Integer
        Dim Layer As Integer
        Dim LineType As Integer
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Integer
        Dim owner As Integer
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim alpha As Double
        Dim Border As Boolean
        Dim Filled As Boolean
        Dim Fillcolor As Ver1AciColor
    End Structure

    Public Structure Ver1CizgiTipi
        Dim name As String
        Dim description As String
        Dim LineTypeScale As Double
        Dim Lenght As Double
        Dim Handle As Integer
    End Structure

    Public Structure Ver1ContourStruc
        Dim Points() As PolylineVertex
        Dim TextCoordinate() As Vector
    End Structure

    Public Structure Ver1Dimenion
        Dim style As Integer
        Dim Rotation As Double
        Dim definitionPoint As Vector
        Dim FirstLineStrtPt As Vector
        Dim FirstLineEndPt As Vector
        Dim SecondLineStrtPt As Vector
        Dim SecondLineEndPt As Vector
        Dim firstreferencepoint As Vector
        Dim secondreferencepoint As Vector
        Dim midTextPoint As Vector
        Dim dimensionType As DimensionType
        Dim attachmentPoint As MTextAttachmentPoint
        Dim lineSpacingStyle As MTextLineSpacingStyle

        Dim Layer As Integer
        Dim LineType As Integer

        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim owner As Integer
        Dim LineTypeScale As Double
        Dim kalinlik As Double

    End Structure

    ''' <summary>
    ''' Ver1Dimenion with Usertext appended at the end.
    ''' </summary>
    Public Structure Ver1Dimenion2
        Dim style As Integer
        Dim Rotation As Double
        Dim definitionPoint As Vector
        Dim FirstLineStrtPt As Vector
        Dim FirstLineEndPt As Vector
        Dim SecondLineStrtPt As Vector
        Dim SecondLineEndPt As Vector
        Dim firstreferencepoint As Vector
        Dim secondreferencepoint As Vector
        Dim midTextPoint As Vector
        Dim dimensionType As DimensionType
        Dim attachmentPoint As MTextAttachmentPoint
        Dim lineSpacingStyle As MTextLineSpacingStyle

        Dim Layer As Integer
        Dim LineType As Integer

        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim owner As Integer
        Dim LineTypeScale As Double
        Dim kalinlik As Double

        Dim Usertext As Byte()
    End Structure

    ''' <summary>
    ''' Ver1Dimenion2 with ID and HandleNo placed before all the other fields.
    ''' </summary>
    Public Structure Ver1Dimenion3
        Dim ID As Integer
        Dim HandleNo As Integer
        Dim style As Integer
        Dim Rotation As Double
        Dim definitionPoint As Vector
        Dim FirstLineStrtPt As Vector
        Dim FirstLineEndPt As Vector
        Dim SecondLineStrtPt As Vector
        Dim SecondLineEndPt As Vector
        Dim firstreferencepoint As Vector
        Dim secondreferencepoint As Vector
        Dim midTextPoint As Vector
        Dim dimensionType As DimensionType
        Dim attachmentPoint As MTextAttachmentPoint
        Dim lineSpacingStyle As MTextLineSpacingStyle

        Dim Layer As Integer
        Dim LineType As Integer

        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim owner As Integer
        Dim LineTypeScale As Double
        Dim kalinlik As Double

        Dim Usertext As Byte()
    End Structure

    Public Structure Ver1DimensionStyle
        Dim name() As Byte
        Dim id As Integer
        Dim DimLineColor As Ver1AciColor
        Dim DimLineLineweight As Integer
        Dim _DimLineKalinlik As Double
        Dim BaseLineSpacing As Double
        Dim ExtLineColor As Ver1AciColor
        Dim ExtLineLineweight As LineWeight
        Dim _ExtLineKalinlik As Double
        Dim ExtLineOffset As Double
        Dim ExtLineExtend As Double
        Dim ArrowSize As Double
        Dim CenterMarkSize As Double
        Dim MarkerType As Integer
        Dim LeaderArrow As Integer
        Dim DimArrow1 As Integer
        Dim DimArrow2 As Integer
        Dim TextStyle As Integer
        Dim TextColor As Ver1AciColor
        Dim TextHeight As Double
        Dim DIMJUST As Integer
        Dim DIMTAD As Integer
        Dim TextOffset As Double
        Dim DimScaleOverall As Double
        Dim DIMTIH As Integer
        Dim DIMTOH As Integer
        Dim prefix As Byte()
        Dim suffix As Byte()
        Dim AngularPrecision As Short
        Dim LengthPrecision As Short
        Dim m_dimpost As Byte()
        Dim DecimalSeparator() As Byte
        Dim DimScaleLinear As Double
        Dim DimLengthUnits As LinearUnitType
        Dim DimAngularUnits As AngleUnitType
        Dim FractionalType As FractionFormatType
        Dim suppressLinearLeadingZeros As Boolean
        Dim suppressLinearTrailingZeros As Boolean
        Dim suppressAngularLeadingZeros As Boolean
        Dim suppressAngularTrailingZeros As Boolean
        Dim suppressZeroFeet As Boolean
        Dim suppressZeroInches As Boolean
        Dim DimRoundoff As Double
    End Structure

    Public Structure Ver1Direk
        Dim StartPt As Vector
        Dim EndPt As Vector
        Dim owner As Integer
        Dim TipProjeNo As Integer
        Dim TemelZeminTip As Integer
        Dim DirekBoyu As Double
        Dim SablonBoyu As Double
        Dim TraversBoyu As Double
        Dim izolatorTertipTipi_sol As Integer
        Dim izolatorTertipTipi_sag As Integer
        Dim Direktasiyicitip As Integer
        Dim TraversTertipTipi As Integer
        Dim YeraltiGecisi As Boolean
        Dim SablonEgrisiAdi As Byte()
        Dim DirekTipi As Byte()
        Dim TraversTipi As Byte()
        Dim izolatorTipi_sol As Byte()
        Dim izolatordemiri_sol As Byte()
        Dim izolatorBaklaSayisi_sol As Byte()
        Dim izolatorTipi_sag As Byte()
        Dim izolatordemiri_sag As Byte()
        Dim izolatorBaklaSayisi_sag As Byte()
        Dim iletkenTespiti As Byte()
    End Structure

    Public Structure Ver1EdgePt
        Dim Faceno As Integer
        Dim FaceSurfaceID As Integer
        Dim PtNo As Integer
        Dim tX As Double
        Dim tY As Double
    End Structure

    Public Structure Ver1Ellipse
        Dim ID As Integer
        Dim HandleNo As Integer
        Dim m_center As Vector
        Dim m_MajorAxisPt As Vector
        Dim Ratio As Double
        Dim m_startAngle As Double
        Dim m_endAngle As Double
        Dim Type As Integer
        Dim Layer As Integer
        Dim LineType As Integer
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Integer
        Dim owner As Integer
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Border As Boolean
        Dim Filled As Boolean
        Dim Fillcolor As Ver1AciColor
    End Structure

    Public Structure Ver1EnhData
        Dim ProjeName() As Byte
        Dim YatayOlcek As Integer
        Dim DikeyOlcek As Integer
        Dim Gerilim As Integer
        Dim owner As Integer
    End Structure

    Public Structure Ver1Hatch
        Dim Points() As PolylineVertex
        Dim Origin As Vector
        Dim Rotation As Double
        Dim PatternName() As Byte
        Dim HatchAngle As Double
        Dim HatchScale As Double
        Dim Layer As Integer
        Dim LineType As Integer
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim owner As Integer
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Border As Boolean
    End Structure

    ''' <summary>
    ''' Ver1Hatch with ImageHatch appended after Border.
    ''' </summary>
    Public Structure Ver1Hatch2
        Dim Points() As PolylineVertex
        Dim Origin As Vector
        Dim Rotation As Double
        Dim PatternName() As Byte
        Dim HatchAngle As Double
        Dim HatchScale As Double
        Dim Layer As Integer
        Dim LineType As Integer
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim owner As Integer
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Border As Boolean
        Dim ImageHatch As Boolean
    End Structure
End Class
