' Declares record layouts as structures with public fields and no behavior. They cover drawing
' entities (ellipses, lines, multilines, polylines, hatches, inserts, images, points, texts,
' leaders, lights, 3D solids), layer and multiline-style tables, and the Ver1enhSembol and
' Ver1EnhData records. Most types come in numbered families: a later member repeats an earlier
' one's fields and adds some, such as ID and HandleNo, alpha, a byte-array label or a trailing
' GroupNo. Names and text are raw Byte arrays, colors are Ver1AciColor and coordinates are Vector
' or PolylineVertex, with no encoding or range fixed here. Being value types, these records copy
' their scalar fields on assignment but share their arrays between copies.
Partial Public Class SaveFileClass1

    ''' <summary>
    ''' An ellipse is stored as a center, a major-axis point and Ratio, with start and end angles.
    ''' Nothing in this record limits Ratio to a range or orders the two angles, so any such check
    ''' has to happen where the fields are set. Ver1Ellipse2 repeats every field in the same order
    ''' and appends GroupNo.
    ''' </summary>
    Public Structure Ver1Ellipse
        Public ID As Integer
        Public HandleNo As Integer
        Public m_center As Vector
        Public m_MajorAxisPt As Vector
        Public Ratio As Double
        Public m_startAngle As Double
        Public m_endAngle As Double
        Public Type As Integer
        ''' <summary>
        ''' Most entity records here carry this style block of Layer, LineType, Color, LineWeight,
        ''' owner, LineTypeScale and kalinlik. Whether Type and TypeAlt are present, and where,
        ''' differs between families.
        ''' </summary>
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Border As Boolean
        Public Filled As Boolean
        Public Fillcolor As Ver1AciColor
    End Structure

    ''' <summary>
    ''' A straight segment defined only by two end vectors. Ver1Line2 repeats these fields in this
    ''' order and appends GroupNo.
    ''' </summary>
    Public Structure Ver1Line
        Public ID As Integer
        Public HandleNo As Integer
        Public StartPt As Vector
        Public EndPt As Vector
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
    End Structure

    Public Structure Ver1Multiline
        Public ID As Integer
        Public HandleNo As Integer
        ''' <summary>
        ''' A fresh Ver1Multiline value holds Nothing here, not an empty array. Code that reads
        ''' Points.Length or loops over it must test for Nothing first, or it gets a
        ''' NullReferenceException.
        ''' </summary>
        Public Points() As PolylineVertex
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Closed As Boolean
        Public Border As Boolean
        Public Filled As Boolean
        Public Fillcolor As Ver1AciColor
        Public mlStyle As Integer
    End Structure

    ''' <summary>
    ''' Matches Ver1Multiline field by field and in the same order, with GroupNo added as the last
    ''' field.
    ''' </summary>
    Public Structure Ver1Multiline2
        Public ID As Integer
        Public HandleNo As Integer
        Public Points() As PolylineVertex
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Closed As Boolean
        Public Border As Boolean
        Public Filled As Boolean
        Public Fillcolor As Ver1AciColor
        Public mlStyle As Integer
        ''' <summary>
        ''' GroupNo is a Long (64-bit) while ID and HandleNo are Integer. Copying Integer into Long
        ''' widens implicitly. Going back, a value such as 3000000000 exceeds Integer's maximum of
        ''' 2147483647, and CInt throws OverflowException.
        ''' </summary>
        Public GroupNo As Long
    End Structure

    ''' <summary>
    ''' First of five polyline layouts. Ver1Polyline2 inserts alpha after kalinlik, Ver1Polyline3
    ''' appends Etiket, Ver1Polyline4 appends OzelMesafe and Ver1Polyline5 appends GroupNo. In a
    ''' newly declared value of a later layout, fields not set explicitly hold their defaults: alpha
    ''' 0.0, Etiket Nothing, OzelMesafe 0.0, GroupNo 0.
    ''' </summary>
    Public Structure Ver1Polyline
        Public ID As Integer
        Public HandleNo As Integer
        ''' <summary>
        ''' Copying a polyline value copies only the reference to this array. Changing Points(i)
        ''' through one copy is visible through the other, and only assigning a new array to one
        ''' copy separates them.
        ''' </summary>
        Public Points() As PolylineVertex
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Closed As Boolean
        Public Border As Boolean
        Public Filled As Boolean
        Public Fillcolor As Ver1AciColor
    End Structure

    ''' <summary>
    ''' Unlike the line and ellipse layouts, this one has no ID, HandleNo, Type or TypeAlt.
    ''' Ver1Hatch2 appends ImageHatch. Ver1Hatch3 puts ID and HandleNo first and inserts alpha
    ''' before Border. Ver1Hatch4 appends GroupNo.
    ''' </summary>
    Public Structure Ver1Hatch
        Public Points() As PolylineVertex
        Public Origin As Vector
        Public Rotation As Double
        ''' <summary>
        ''' The pattern name is raw bytes, with no length prefix or encoding recorded in this
        ''' record. A reader can meet both Nothing and a zero-length array, and these are distinct
        ''' states.
        ''' </summary>
        Public PatternName() As Byte
        Public HatchAngle As Double
        Public HatchScale As Double
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Border As Boolean
    End Structure

    ''' <summary>
    ''' Places a block by its byte-array name, with Scale and Angle each held as a whole Vector plus
    ''' a separate fixscale Double. Ver1Insert2 has exactly the same fields in the same order.
    ''' Ver1Insert3 puts ID and HandleNo first, and Ver1Insert4 appends GroupNo.
    ''' </summary>
    Public Structure Ver1Insert
        Public BlockName() As Byte
        Public Origin As Vector
        Public Scale As Vector
        Public Angle As Vector
        Public fixscale As Double
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
    End Structure

    ''' <summary>
    ''' ImageName is an Integer in this layout, while Ver1Images2, Ver1Images3 and Ver1Images4
    ''' declare it as a Byte array. Converting from this layout to a newer one therefore cannot
    ''' assign the field directly.
    ''' </summary>
    Public Structure Ver1Images
        Public ImageName As Integer
        ''' <summary>
        ''' Points and TextCoordinate are separate arrays, and the record does not tie their lengths
        ''' together. Code that pairs them by index must check both bounds itself.
        ''' </summary>
        Public Points() As Vector
        Public TextCoordinate() As Vector
        Public ImageScaleX As Double
        Public ImageScaley As Double
        Public Rotation As Double
        Public origin As Vector
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Border As Boolean
    End Structure

    ''' <summary>
    ''' The position is stored as three separate Doubles instead of a Vector. Ver1Point2 appends
    ''' label, Ver1Point3 inserts kaynak_epsg and hedef_epsg before it, and Ver1Point4 also inserts
    ''' GroupNo before it, so label stays last in each later point layout.
    ''' </summary>
    Public Structure Ver1Point
        Public ID As Integer
        Public HandleNo As Integer
        Public x As Double
        Public y As Double
        Public z As Double
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
    End Structure

    Public Structure Ver1Point2
        Public ID As Integer
        Public HandleNo As Integer
        Public x As Double
        Public y As Double
        Public z As Double
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public label() As Byte
    End Structure

    Public Structure Ver1Point3
        Public ID As Integer
        Public HandleNo As Integer
        Public x As Double
        Public y As Double
        Public z As Double
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        ''' <summary>
        ''' kaynak_epsg and hedef_epsg are plain Integers with no validation here. A
        ''' zero-initialized value leaves both at 0.
        ''' </summary>
        Public kaynak_epsg As Integer
        Public hedef_epsg As Integer
        Public label() As Byte
    End Structure

    Public Structure Ver1Point4
        Public ID As Integer
        Public HandleNo As Integer
        Public x As Double
        Public y As Double
        Public z As Double
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public kaynak_epsg As Integer
        Public hedef_epsg As Integer
        Public GroupNo As Long
        Public label() As Byte
    End Structure

    ''' <summary>
    ''' This record has no Layer, Color or line-style fields, only owner, the geometry in
    ''' profilCoord and Points, and Integer and Double measurements. KesisimhatiAdi is its one
    ''' byte-array field and sits last.
    ''' </summary>
    Public Structure Ver1enhSembol
        Public TypeAlt As Integer
        Public h As Double
        Public profilCoord As Vector
        Public aci As Double
        Public Points() As PolylineVertex
        Public owner As Integer
        Public KesisimhatiGerilim As Integer
        Public KesisimhatiAci As Double
        Public YatayMesafe As Double
        Public Max_izinverilen_DuseyMesafe As Double
        Public Max_izinverilen_YatayMesafe As Double
        Public Kot As Double
        Public KesisimhatiAdi() As Byte
    End Structure

    ''' <summary>
    ''' One byte-array name, three Integer values and owner, with no ID, HandleNo or style fields.
    ''' </summary>
    Public Structure Ver1EnhData
        Public ProjeName() As Byte
        Public YatayOlcek As Integer
        Public DikeyOlcek As Integer
        Public Gerilim As Integer
        Public owner As Integer
    End Structure

    ''' <summary>
    ''' Text content is textStr as raw bytes, and Angle and Scale are whole Vectors as in the insert
    ''' layouts. AttachmentPoint uses the AttachmentPointStyle type, and MLineWidth and MlineSpacing
    ''' close the record.
    ''' </summary>
    Public Structure Ver1Text
        Public ID As Integer
        Public HandleNo As Integer
        Public Origin As Vector
        Public MText As Boolean
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Border As Boolean
        Public Filled As Boolean
        Public Fillcolor As Ver1AciColor
        Public TextStyle As Integer
        ''' <summary>
        ''' FontSize is a Single, which holds about seven significant digits. A Double size must be
        ''' narrowed with CSng to fit, and precision is lost: for example, 2.123456789 is stored as
        ''' roughly 2.123457.
        ''' </summary>
        Public FontSize As Single
        Public textStr() As Byte
        Public Angle As Vector
        Public Scale As Vector
        Public AttributeNameID As Integer
        Public AttachmentPoint As AttachmentPointStyle
        Public MLineWidth As Double
        Public MlineSpacing As Double
    End Structure

    ''' <summary>
    ''' Keeps every Ver1Text field in the same order and appends Uniqid and EtiketTipi. Ver2Text3
    ''' then appends GroupNo.
    ''' </summary>
    Public Structure Ver2Text
        Public ID As Integer
        Public HandleNo As Integer
        Public Origin As Vector
        Public MText As Boolean
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Border As Boolean
        Public Filled As Boolean
        Public Fillcolor As Ver1AciColor
        Public TextStyle As Integer
        Public FontSize As Single
        Public textStr() As Byte
        Public Angle As Vector
        Public Scale As Vector
        Public AttributeNameID As Integer
        Public AttachmentPoint As AttachmentPointStyle
        Public MLineWidth As Double
        Public MlineSpacing As Double
        ''' <summary>
        ''' Uniqid is a Double, so whole numbers above 2^53 (9007199254740992) no longer convert
        ''' exactly. For example, 9007199254740993 stored here becomes 9007199254740992.
        ''' </summary>
        Public Uniqid As Double
        Public EtiketTipi As EtiketType
    End Structure

    Public Structure Ver2Text3
        Public ID As Integer
        Public HandleNo As Integer
        Public Origin As Vector
        Public MText As Boolean
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Border As Boolean
        Public Filled As Boolean
        Public Fillcolor As Ver1AciColor
        Public TextStyle As Integer
        Public FontSize As Single
        Public textStr() As Byte
        Public Angle As Vector
        Public Scale As Vector
        Public AttributeNameID As Integer
        Public AttachmentPoint As AttachmentPointStyle
        Public MLineWidth As Double
        Public MlineSpacing As Double
        Public Uniqid As Double
        Public EtiketTipi As EtiketType
        Public GroupNo As Long
    End Structure

    ''' <summary>
    ''' Leader points and DimText with style settings, but no ID or HandleNo. Ver1Leader2 puts ID
    ''' and HandleNo first, and Ver1Leader3 appends GroupNo.
    ''' </summary>
    Public Structure Ver1Leader
        Public style As Integer
        Public points() As PolylineVertex
        Public DimText() As Byte
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
    End Structure

    ''' <summary>
    ''' A layer table entry. isFrozen, IsLocked, IsVisible, Plot and Transparency are independent
    ''' Booleans, so this record does not rule out combinations such as frozen yet visible.
    ''' IsShowScale is a Double, and ID and owner follow the display settings. Ver1Layers2 appends
    ''' Description.
    ''' </summary>
    Public Structure Ver1Layers
        Public Name() As Byte
        Public color As Ver1AciColor
        Public isFrozen As Boolean
        Public IsLocked As Boolean
        Public IsVisible As Boolean
        Public LineType As Integer
        Public LineWeight As LineWeight
        Public Kalinlik As Double
        Public Plot As Boolean
        Public Transparency As Boolean
        Public IsShowScale As Double
        Public ID As Integer
        Public owner As Integer
    End Structure

    Public Structure Ver1Layers2
        Public Name() As Byte
        Public color As Ver1AciColor
        Public isFrozen As Boolean
        Public IsLocked As Boolean
        Public IsVisible As Boolean
        Public LineType As Integer
        Public LineWeight As LineWeight
        Public Kalinlik As Double
        Public Plot As Boolean
        Public Transparency As Boolean
        Public IsShowScale As Double
        Public ID As Integer
        Public owner As Integer
        Public Description() As Byte
    End Structure

    ''' <summary>
    ''' A multiline style. Elements holds any number of Ver1MultiLineElement entries, each with its
    ''' own offset, Color and LineType. The four cap flags and DisplayJoints are independent
    ''' Booleans, and id comes last instead of first.
    ''' </summary>
    Public Structure Ver1MultilineStructure
        Public Name() As Byte
        Public Scale As Double
        Public Justification As Integer
        Public Caps_Line_Start As Boolean
        Public Caps_Line_End As Boolean
        Public Caps_Arc_Start As Boolean
        Public Caps_Arc_End As Boolean
        Public DisplayJoints As Boolean
        ''' <summary>
        ''' As with the other dynamic arrays here, Elements is Nothing until assigned, and a style
        ''' with Nothing and one with zero elements are distinct states.
        ''' </summary>
        Public Elements() As Ver1MultiLineElement
        Public id As Integer
    End Structure

    ''' <summary>
    ''' Offsets are plain Doubles with no ordering rule, so elements may appear in any order, and
    ''' two elements may share an offset.
    ''' </summary>
    Public Structure Ver1MultiLineElement
        Public offset As Double
        Public Color As Ver1AciColor
        Public LineType As Integer
    End Structure

    Public Structure Ver1Leader2
        Public ID As Integer
        Public HandleNo As Integer
        Public style As Integer
        Public points() As PolylineVertex
        Public DimText() As Byte
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
    End Structure

    Public Structure Ver1Leader3
        Public ID As Integer
        Public HandleNo As Integer
        Public style As Integer
        Public points() As PolylineVertex
        Public DimText() As Byte
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public GroupNo As Long
    End Structure

    ''' <summary>
    ''' LightColor is held in a Vector instead of a Ver1AciColor. The record has no ID, Layer or
    ''' owner field. It refers elsewhere only through the ObjeID and IESid Integers.
    ''' </summary>
    Public Structure Ver1Light
        Public LightType As Integer
        Public ObjeID As Integer
        Public LightPower As Double
        Public LightColor As Vector
        Public Uzunluk As Double
        Public Genislik As Double
        Public Yukseklik As Double
        Public SpotAngle As Double
        Public FalloffAngle As Double
        Public IESid As Integer
    End Structure

    ''' <summary>
    ''' Vertices and faces are both Vector arrays, and matrix is a Single array whose length the
    ''' declaration does not fix. All three start as Nothing, and a copy of this value shares them
    ''' with the original.
    ''' </summary>
    Public Structure Ver1Solid3d
        Public ID As Integer
        Public HandleNo As Integer
        Public Points() As Vector
        Public Faces() As Vector
        Public Name() As Byte
        Public center As Vector
        Public matrix() As Single
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        ''' <summary>
        ''' Smooth, ArmaturTypeID and ObjPhysicsID follow the common style block and are the last
        ''' fields of this layout.
        ''' </summary>
        Public Smooth As Boolean
        Public ArmaturTypeID As Integer
        Public ObjPhysicsID As Integer
    End Structure

    ''' <summary>
    ''' Same fields as Ver1Images in the same order, except ImageName is a Byte array here.
    ''' Ver1Images3 puts ID and HandleNo first, and Ver1Images4 appends GroupNo.
    ''' </summary>
    Public Structure Ver1Images2
        Public ImageName() As Byte
        Public Points() As Vector
        Public TextCoordinate() As Vector
        Public ImageScaleX As Double
        Public ImageScaley As Double
        Public Rotation As Double
        Public origin As Vector
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Border As Boolean
    End Structure

    Public Structure Ver1Images3
        Public ID As Integer
        Public HandleNo As Integer
        Public ImageName() As Byte
        Public Points() As Vector
        Public TextCoordinate() As Vector
        Public ImageScaleX As Double
        Public ImageScaley As Double
        Public Rotation As Double
        Public origin As Vector
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Border As Boolean
    End Structure

    Public Structure Ver1Images4
        Public ID As Integer
        Public HandleNo As Integer
        Public ImageName() As Byte
        Public Points() As Vector
        Public TextCoordinate() As Vector
        Public ImageScaleX As Double
        Public ImageScaley As Double
        Public Rotation As Double
        Public origin As Vector
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Border As Boolean
        Public GroupNo As Long
    End Structure

    Public Structure Ver1Insert2
        Public BlockName() As Byte
        Public Origin As Vector
        Public Scale As Vector
        Public Angle As Vector
        Public fixscale As Double
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
    End Structure

    Public Structure Ver1Insert3
        Public ID As Integer
        Public HandleNo As Integer
        Public BlockName() As Byte
        Public Origin As Vector
        Public Scale As Vector
        Public Angle As Vector
        Public fixscale As Double
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
    End Structure

    Public Structure Ver1Insert4
        Public ID As Integer
        Public HandleNo As Integer
        Public BlockName() As Byte
        Public Origin As Vector
        Public Scale As Vector
        Public Angle As Vector
        Public fixscale As Double
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public GroupNo As Long
    End Structure

    Public Structure Ver1Polyline2
        Public ID As Integer
        Public HandleNo As Integer
        Public Points() As PolylineVertex
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        ''' <summary>
        ''' alpha first appears in this layout, placed between kalinlik and Closed. Field-by-field
        ''' copying from Ver1Polyline must skip it, and a value built that way keeps alpha at 0.0.
        ''' </summary>
        Public alpha As Double
        Public Closed As Boolean
        Public Border As Boolean
        Public Filled As Boolean
        Public Fillcolor As Ver1AciColor
    End Structure

    Public Structure Ver1Polyline3
        Public ID As Integer
        Public HandleNo As Integer
        Public Points() As PolylineVertex
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public alpha As Double
        Public Closed As Boolean
        Public Border As Boolean
        Public Filled As Boolean
        Public Fillcolor As Ver1AciColor
        ''' <summary>
        ''' Etiket is a Byte array added after Fillcolor. It is Nothing unless assigned, so readers
        ''' have to handle that case before decoding it.
        ''' </summary>
        Public Etiket() As Byte
    End Structure

    Public Structure Ver1Polyline4
        Public ID As Integer
        Public HandleNo As Integer
        Public Points() As PolylineVertex
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public alpha As Double
        Public Closed As Boolean
        Public Border As Boolean
        Public Filled As Boolean
        Public Fillcolor As Ver1AciColor
        Public Etiket() As Byte
        Public OzelMesafe As Double
    End Structure

    Public Structure Ver1Polyline5
        Public ID As Integer
        Public HandleNo As Integer
        Public Points() As PolylineVertex
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public alpha As Double
        Public Closed As Boolean
        Public Border As Boolean
        Public Filled As Boolean
        Public Fillcolor As Ver1AciColor
        Public Etiket() As Byte
        Public OzelMesafe As Double
        Public GroupNo As Long
    End Structure

    ''' <summary>
    ''' The latest hatch layout, although it is declared before Ver1Hatch3 and Ver1Hatch2. It
    ''' matches Ver1Hatch3 field by field and only appends GroupNo.
    ''' </summary>
    Public Structure Ver1Hatch4
        Public ID As Integer
        Public HandleNo As Integer
        Public Points() As PolylineVertex
        Public Origin As Vector
        Public Rotation As Double
        Public PatternName() As Byte
        Public HatchAngle As Double
        Public HatchScale As Double
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public alpha As Double
        Public Border As Boolean
        Public ImageHatch As Boolean
        Public GroupNo As Long
    End Structure

    Public Structure Ver1Hatch3
        Public ID As Integer
        Public HandleNo As Integer
        Public Points() As PolylineVertex
        Public Origin As Vector
        Public Rotation As Double
        Public PatternName() As Byte
        Public HatchAngle As Double
        Public HatchScale As Double
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public alpha As Double
        Public Border As Boolean
        Public ImageHatch As Boolean
    End Structure

    Public Structure Ver1Hatch2
        Public Points() As PolylineVertex
        Public Origin As Vector
        Public Rotation As Double
        Public PatternName() As Byte
        Public HatchAngle As Double
        Public HatchScale As Double
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Border As Boolean
        Public ImageHatch As Boolean
    End Structure

    ''' <summary>
    ''' Matches Ver1Ellipse field by field and appends GroupNo as a Long, with the same
    ''' Integer-to-Long widening as the other GroupNo layouts.
    ''' </summary>
    Public Structure Ver1Ellipse2
        Public ID As Integer
        Public HandleNo As Integer
        Public m_center As Vector
        Public m_MajorAxisPt As Vector
        Public Ratio As Double
        Public m_startAngle As Double
        Public m_endAngle As Double
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public Border As Boolean
        Public Filled As Boolean
        Public Fillcolor As Ver1AciColor
        Public GroupNo As Long
    End Structure

    ''' <summary>
    ''' Matches Ver1Line field by field and appends GroupNo. Its default of 0 is indistinguishable
    ''' from a group number explicitly set to 0.
    ''' </summary>
    Public Structure Ver1Line2
        Public ID As Integer
        Public HandleNo As Integer
        Public StartPt As Vector
        Public EndPt As Vector
        Public Type As Integer
        Public Layer As Integer
        Public LineType As Integer
        Public Color As Ver1AciColor
        Public LineWeight As LineWeight
        Public TypeAlt As Integer
        Public owner As Integer
        Public LineTypeScale As Double
        Public kalinlik As Double
        Public GroupNo As Long
    End Structure

End Class
