' Reads the block list and both reads and writes the page list of a binary drawing file with the
' Visual Basic FileGet and FilePut functions, and declares the record structures these files use.
' Each list is a run of records that each start with a length integer. A zero length ends the list
' and is followed by one more integer. open_Blocks collects blocks in BlockCollection and
' open_pages collects pages in BGCollection before copying them into the document's Bloklar and
' Sayfalar, so both collections must exist before these calls. When VeriyaziliyorMu is True, both
' readers skip the document's ilkAdd call, and open_pages reads each page only to keep the file
' position in step, leaving the document's pages alone.
Imports netDxf.Entities
Imports netDxf.Objects
Imports netDxf.Tables
Imports netDxf.Blocks
Imports netDxf.Header
Imports netDxf
Imports OpenTK
Imports System.Windows.Forms

Partial Public Class SaveFileClass1
    ''' <summary>
    ''' Holds pages read by open_pages, keyed by page id as a string. It is added to but never
    ''' cleared here, so pages left from an earlier read are copied into the document too.
    ''' </summary>
    Dim BGCollection As Collection
    ''' <summary>
    ''' Holds blocks read by open_Blocks, keyed by block ID as a string. A later record whose ID is
    ''' already present is dropped, so the first one wins.
    ''' </summary>
    Dim BlockCollection As Collection
    ''' <summary>
    ''' When True, open_pages reads page records only to advance the file, and both readers skip
    ''' ilkAdd.
    ''' </summary>
    Dim VeriyaziliyorMu As Boolean

    ''' <summary>
    ''' When a structure is read or written whole with FileGet or FilePut, its fields are taken in
    ''' declaration order. Adding or moving a field therefore changes the record size and shifts
    ''' every later field.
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

    ''' <summary>
    ''' Same layout as Ver1Arc with GroupNo appended at the end.
    ''' </summary>
    Public Structure Ver1Arc2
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
        Dim GroupNo As Long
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
    ''' Same as Ver1Dimenion with a Usertext byte array appended.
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

        Dim Usertext() As Byte
    End Structure

    ''' <summary>
    ''' Same as Ver1Dimenion2 but with ID and HandleNo placed first, which moves every later field.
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

        Dim Usertext() As Byte
    End Structure

    ''' <summary>
    ''' Same as Ver1Dimenion3 with GroupNo inserted before Usertext.
    ''' </summary>
    Public Structure Ver1Dimenion4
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

        Dim GroupNo As Long
        Dim Usertext() As Byte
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
    ''' Inserts alpha between kalinlik and Border, so Border, Filled and Fillcolor sit at different
    ''' offsets than in Ver1Circle.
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

    ''' <summary>
    ''' Same as Ver1Circle2 with GroupNo appended.
    ''' </summary>
    Public Structure Ver1Circle3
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
        Dim GroupNo As Long
    End Structure

    Public Structure Ver1ContourStruc
        Dim Points() As PolylineVertex
        Dim TextCoordinate() As Vector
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
        Dim SablonEgrisiAdi() As Byte
        Dim DirekTipi() As Byte
        Dim TraversTipi() As Byte
        Dim izolatorTipi_sol() As Byte
        Dim izolatordemiri_sol() As Byte
        Dim izolatorBaklaSayisi_sol() As Byte
        Dim izolatorTipi_sag() As Byte
        Dim izolatordemiri_sag() As Byte
        Dim izolatorBaklaSayisi_sag() As Byte
        Dim iletkenTespiti() As Byte

    End Structure

    Public Structure Ver1AttributeYapi
        Dim Type1 As Integer
        Dim InsertPt As Vector
        Dim Name() As Byte
        Dim DefaultValue() As Byte
        Dim Promt() As Byte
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

    Public Structure Ver1AciColor
        Dim i As Short
        Dim R As Byte
        Dim G As Byte
        Dim B As Byte
        Dim T As Boolean
    End Structure

    Public Structure Ver1Camera
        Dim ID As Integer
        Dim HandleNo As Integer
        Dim Points As Vector()
        Dim Faces As Vector()
        Dim Name() As Byte
        Dim center As Vector
        Dim matrix As Single()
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

    Public Structure Ver1EdgePt
        Dim Faceno As Integer
        Dim FaceSurfaceID As Integer
        Dim PtNo As Integer
        Dim tX As Double
        Dim tY As Double
    End Structure


    ''' <summary>
    ''' open_Blocks sizes Name and Cathegory before reading this structure, so the single FileGet
    ''' call takes that many bytes for each array. ID then keys the block in BlockCollection.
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

    Public Structure Ver1CizgiTipi
        Dim name As String
        Dim description As String
        Dim LineTypeScale As Double
        Dim Lenght As Double
        Dim Handle As Integer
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
        Dim prefix() As Byte
        Dim suffix() As Byte
        Dim AngularPrecision As Short
        Dim LengthPrecision As Short
        Dim m_dimpost() As Byte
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


    ''' <summary>
    ''' Reads block records until it meets a zero length, a length above 10000, a bad length or a
    ''' read error. Each block is kept once in BlockCollection and then added to doc.Bloklar under
    ''' its name if that name is not there yet. A record is a name length, a category length and
    ''' then the Ver1Block fields. Each array gets the stored length plus one elements, so a length
    ''' of 5 gives indexes 0 to 5.
    ''' </summary>
    Public Sub open_Blocks(ByVal Fileno As Integer, doc As Object)

        Dim white As Integer = 14
        Dim Layercount As Integer = 0

        ' This count never limits the loop; only the length checks below end it. white also takes
        ' the category length, which is 0 for a one-letter category, so the loop runs until the
        ' zero name length, not while white is nonzero.
        FileGet(Fileno, Layercount)


        Do
            Try
                Dim linedata As New Ver1Block

                FileGet(Fileno, white)
                ' A length above 10000 is treated like the zero terminator, and the integer that
                ' follows it is read and dropped.
                If white = 0 Or white > 10000 Then
                    FileGet(Fileno, Layercount)

                    Exit Do
                End If
                ' A negative length stops the list without reading a trailing integer.
                If white < 0 Then
                    Exit Do
                End If

                ReDim linedata.Name(0 To white)

                FileGet(Fileno, white)
                ' LOF minus Seek plus one is the number of unread bytes. With 20 bytes left, a
                ' length of 20, which needs 21 bytes for the array alone, ends the list.
                If white < 0 OrElse white >= LOF(Fileno) - Seek(Fileno) + 1 Then
                    Exit Do
                End If
                ReDim linedata.Cathegory(0 To white)

                ' Reads Name, Cathegory and the remaining fields in declaration order in one call.
                FileGet(Fileno, linedata)

                Dim bl As New Block
                ' Bytes are decoded as UTF-8, and surrounding white space is trimmed from the
                ' result.
                bl.Name = System.Text.Encoding.UTF8.GetString(linedata.Name).Trim
                bl.Cathegory = System.Text.Encoding.UTF8.GetString(linedata.Cathegory).Trim
                bl.ID = linedata.ID
                bl.Fixscale = linedata.Fixscale
                bl.Scale = linedata.Scale
                bl.FixsHeight = linedata.FixsHeight
                bl.Origin = linedata.Origin

                ' Collection.Add throws on a repeated key. This check keeps the first block with a
                ' given ID instead of ending the read in the Catch.
                If Me.BlockCollection.Contains(bl.ID.ToString) = False Then
                    Me.BlockCollection.Add(bl, bl.ID.ToString)
                End If

            Catch ex As Exception
                ' A failed record is reported and ends the block list, since the file position
                ' can no longer be trusted.
                MsgBox(ex.Message)
                Exit Do
            End Try
        Loop

        ' ilkAdd runs before the loaded blocks are copied, and only when VeriyaziliyorMu is False.
        If Me.VeriyaziliyorMu = False Then
            doc.Bloklar.ilkAdd()
        End If

        ' Blocks enter the document by name, not by ID. Two blocks with different IDs but the same
        ' name leave only the first in doc.Bloklar.
        For Each bl As Block In Me.BlockCollection
            If doc.Bloklar.Contains(bl.Name) = False Then
                doc.Bloklar.Add(bl, bl.Name)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the page section: the integer 4, the page count, one record per page, a zero-length
    ''' terminator and a closing 4. open_pages reads the same values in this order, so any change
    ''' here must be mirrored there.
    ''' </summary>
    Public Sub save_pages(ByVal Fileno As Integer, ByVal doc As Object)

        Dim Layercount As Integer = doc.Sayfalar.Count
        FilePut(Fileno, 4)


        FilePut(Fileno, Layercount)

        Dim ctr As Integer = 0

        For Each Pg As SayfaStructure In doc.Sayfalar.Values

            ' The name is written with a trailing NUL, and the stored length is the byte count
            ' minus one. A two-letter ASCII name gives three bytes and length 2; open_pages then
            ' allocates Byte(2), three elements, and so reads the NUL as well.
            Dim byteedilerek As Byte() = System.Text.Encoding.UTF8.GetBytes(Pg.SayfaAdi + vbNullChar)
            Dim lenght As Integer = System.Linq.Enumerable.Count(Of Byte)(byteedilerek) - 1
            FilePut(Fileno, lenght)

            FilePut(Fileno, byteedilerek)
            ' open_pages reads this 1 back into white, where it keeps that loop's Do While
            ' condition true.
            FilePut(Fileno, 1)
            ' Ids are renumbered 1, 2, 3 in enumeration order, so a reloaded page's id can differ
            ' from the one it had before saving.
            ctr += 1
            Pg.id = ctr
            FilePut(Fileno, Pg.id)

            ' The active viewport is copied into slot 0 first, so only the page's current view
            ' state is saved.
            Pg.ViewPort(0) = Pg.activeViewPort
            FilePut(Fileno, Pg.ViewPort(0).PanPt)
            FilePut(Fileno, Pg.ViewPort(0).ScaleFactor)

            FilePut(Fileno, Pg.ViewPort(0).RotationAngle)
            ' View goes through an Integer local, so it is written as four bytes to match the
            ' Integer read in open_pages.
            Dim view1 As Integer = 0
            view1 = Pg.ViewPort(0).View
            FilePut(Fileno, view1)


            FilePut(Fileno, Pg.ViewPort(0).BORDER)

            FilePut(Fileno, Pg.ViewPort(0).Wireframe)

            ' VirtualPan is copied into GMapPan before writing; open_pages copies it back into
            ' VirtualPan after reading.
            Pg.ViewPort(0).GMapPan = Pg.ViewPort(0).VirtualPan
            FilePut(Fileno, Pg.ViewPort(0).GMapPan)
        Next
        ' A zero length ends the page list. The 4 that follows is the extra integer open_pages
        ' reads after the terminator.
        FilePut(Fileno, 0)


        FilePut(Fileno, 4)
    End Sub

    ''' <summary>
    ''' Reads the page records written by save_pages, rebuilds each page's viewport 0 and adds the
    ''' page to BGCollection under its id. Unless VeriyaziliyorMu is True, it then moves all
    ''' collected pages into doc.Sayfalar by trimmed name and makes the first entry of doc.Sayfalar
    ''' the active page.
    ''' </summary>
    Public Sub open_pages(ByVal Fileno As Integer, doc As Object)

        If Me.VeriyaziliyorMu = False Then
            doc.Sayfalar.ilkAdd()
        End If

        Dim white As Integer = 4
        Dim Layercount As Integer = 0

        ' The count is read but not used; only the checks inside the loop end it.
        FileGet(Fileno, Layercount)


        ' After each record, white holds the marker integer read after the name (1 from
        ' save_pages), so this condition stays true and the real exits are the checks inside.
        Do While white <> 0

            FileGet(Fileno, white)
            ' The zero terminator is followed by one integer (the closing 4 from save_pages),
            ' which is read and discarded.
            If white = 0 Then
                FileGet(Fileno, Layercount)

                Exit Do
            End If
            ' With 10 unread bytes, a length of 10 needs 11 bytes for the name and so stops the
            ' read.
            If white < 0 OrElse white >= LOF(Fileno) - Seek(Fileno) + 1 Then
                Exit Do
            End If

            ' New Byte(white) has white plus one elements: the stored length plus the NUL written
            ' after the name.
            Dim Dummy As Byte() = New Byte(white) {}

            Dim newbgs As New SayfaStructure

            FileGet(Fileno, Dummy)

            newbgs.SayfaAdi = OkunanMetin(Dummy)
            ' Reads the marker integer into white; its value only feeds the loop condition.
            FileGet(Fileno, white)

            FileGet(Fileno, newbgs.id)

            If Me.VeriyaziliyorMu = False Then
                ' createViewPort must run before the reads below, since those reads fill
                ' newbgs.ViewPort(0).
                createViewPort(doc, newbgs)
                FileGet(Fileno, newbgs.ViewPort(0).PanPt)
                FileGet(Fileno, newbgs.ViewPort(0).ScaleFactor)
                FileGet(Fileno, newbgs.ViewPort(0).RotationAngle)
                Dim view1 As Integer = 0
                FileGet(Fileno, view1)
                newbgs.ViewPort(0).View = view1
                FileGet(Fileno, newbgs.ViewPort(0).BORDER)
                FileGet(Fileno, newbgs.ViewPort(0).Wireframe)

                FileGet(Fileno, newbgs.ViewPort(0).GMapPan)

                newbgs.ViewPort(0).VirtualPan = newbgs.ViewPort(0).GMapPan
            Else

                ' These locals are filled only to move past the viewport values; nothing read here
                ' is kept.
                Dim panPt As New Vector
                Dim ScaleFactor As New Vector
                Dim RotationAngle As New Vector
                Dim view1 As Integer = 0
                Dim BORDER As Boolean
                Dim Wireframe As Boolean
                Dim GMapPan As Vector

                FileGet(Fileno, panPt)
                FileGet(Fileno, ScaleFactor)
                FileGet(Fileno, RotationAngle)
                FileGet(Fileno, view1)
                FileGet(Fileno, BORDER)
                FileGet(Fileno, Wireframe)

                FileGet(Fileno, GMapPan)

            End If

            If Me.VeriyaziliyorMu = False Then


                ' Keeps SonSayfaNo above the highest loaded id. Id 3 with SonSayfaNo 2 sets it to
                ' 4, while id 3 with SonSayfaNo 3 leaves it at 3.
                If newbgs.id > doc.SonSayfaNo Then

                    doc.SonSayfaNo = newbgs.id + 1

                End If


                ' Layer, selection and active drawing settings start empty or at defaults, since
                ' none of them is read from the page record.
                newbgs.LayerCollection = New Dictionary(Of String, Layers)
                newbgs.SecilenCizgiler = New List(Of IntPtr)
                newbgs.SecilenCizgiler2 = New List(Of Entity)
                newbgs.ActiveColorIndex = New AciColor(256)
                newbgs.ActiveLineWeight = LineWeight.ByLayer
                newbgs.ActiveLineTypeScale = 1
                ' Collection.Add throws on a repeated id key, and nothing here catches it.
                Me.BGCollection.Add(newbgs, newbgs.id.ToString)

            End If
        Loop

        If Me.VeriyaziliyorMu = False Then
            For Each bgs As SayfaStructure In Me.BGCollection
                ' The trimmed name becomes the Sayfalar key, so two names that are equal after
                ' trimming make the dictionary Add throw.
                bgs.SayfaAdi = bgs.SayfaAdi.Trim
                doc.Sayfalar.Add(bgs.SayfaAdi, bgs)
                bgs.activeViewPortSay = 0
                bgs.activeViewPort = bgs.ViewPort(0)
            Next

            ' The active page is the first entry of Sayfalar in enumeration order. That can be an
            ' entry that was there before this read, not necessarily a loaded page.
            doc.AktifSayfa = CType(doc.Sayfalar, Dictionary(Of String, SayfaStructure)).Values.ElementAtOrDefault(0).SayfaAdi
            doc.AktifSayfaYapisi = doc.Sayfalar.Item(doc.AktifSayfa)
            ' SeciliSayfa is also reset to viewport 0, matching every loaded page.
            doc.SeciliSayfa.activeViewPortSay = 0
            doc.SeciliSayfa.activeViewPort = doc.SeciliSayfa.ViewPort(0)
        End If

    End Sub


End Class
