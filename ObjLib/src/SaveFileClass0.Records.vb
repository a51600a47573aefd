' Declares the plain value-type records, nested in SaveFileClass0, that each group one drawing
' item's properties: hatches, images, block inserts, layers, leaders, lights, lines, multilines
' and their styles, points, polylines, solids, texts and a symbol record. Several kinds come in
' numbered variants that keep the same core fields and change or add a few, such as ID and
' HandleNo, a description, a label or an alpha value, so a change to one variant usually needs
' checking against its siblings. No methods are declared and the structures only hold data. Names,
' pattern names and text are kept as Byte arrays rather than String, so their encoding is decided
' wherever the arrays are filled.
Option Explicit On

Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports OpenTK

Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports WeifenLuo.WinFormsUI.Docking
Imports DotNetCoords
Imports DotSpatial.Projections
Imports System.Data.SqlTypes

Partial Public Class SaveFileClass0

    ''' <summary>
    ''' Hatch record. A new instance starts with Points and PatternName as Nothing and every numeric
    ''' and Boolean field at zero or False, so code that reads a default-constructed hatch must test
    ''' both arrays before indexing them.
    ''' </summary>
    Public Structure Ver1Hatch3
        Dim ID As Integer
        Dim HandleNo As Integer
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
        ''' <summary>
        ''' The hatch carries both a kalinlik value and an alpha value, plus two separate flags,
        ''' Border and ImageHatch, that can be set independently.
        ''' </summary>
        Dim kalinlik As Double
        Dim alpha As Double
        Dim Border As Boolean
        Dim ImageHatch As Boolean

    End Structure
    ''' <summary>
    ''' First image variant, where ImageName is an Int32. Ver1Images2 and Ver1Images3 hold it as a
    ''' Byte array instead, and the remaining fields match in name and order.
    ''' </summary>
    Public Structure Ver1Images
        Dim ImageName As Int32
        Dim Points() As Vector
        ''' <summary>
        ''' Points and TextCoordinate are separate Vector arrays, and nothing in the structure keeps
        ''' their lengths equal.
        ''' </summary>
        Dim TextCoordinate() As Vector
        Dim ImageScaleX As Double
        Dim ImageScaley As Double
        Dim Rotation As Double
        Dim origin As Vector
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Border As Boolean
    End Structure
    Public Structure Ver1Images2
        Dim ImageName() As Byte
        Dim Points() As Vector
        Dim TextCoordinate() As Vector
        Dim ImageScaleX As Double
        Dim ImageScaley As Double
        Dim Rotation As Double
        Dim origin As Vector
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Border As Boolean
    End Structure
    ''' <summary>
    ''' Same fields as Ver1Images2, with ID and HandleNo placed first.
    ''' </summary>
    Public Structure Ver1Images3
        Dim ID As Integer
        Dim HandleNo As Integer
        Dim ImageName() As Byte
        Dim Points() As Vector
        Dim TextCoordinate() As Vector
        Dim ImageScaleX As Double
        Dim ImageScaley As Double
        Dim Rotation As Double
        Dim origin As Vector
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Border As Boolean
    End Structure
    Public Structure Ver1Insert
        Dim BlockName() As Byte
        Dim Origin As Vector
        Dim Scale As Vector
        ''' <summary>
        ''' Angle is a Vector, like Scale, rather than a single Double as Rotation is in the image
        ''' records.
        ''' </summary>
        Dim Angle As Vector
        Dim fixscale As Double
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
    End Structure
    ''' <summary>
    ''' Declares exactly the same fields, types and order as Ver1Insert. The two are still distinct
    ''' types, so a value of one cannot be assigned to the other and has to be copied field by
    ''' field.
    ''' </summary>
    Public Structure Ver1Insert2
        Dim BlockName() As Byte
        Dim Origin As Vector
        Dim Scale As Vector
        Dim Angle As Vector
        Dim fixscale As Double
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
    End Structure
    ''' <summary>
    ''' Insert fields preceded by ID and HandleNo.
    ''' </summary>
    Public Structure Ver1Insert3
        Dim ID As Integer
        Dim HandleNo As Integer
        Dim BlockName() As Byte
        Dim Origin As Vector
        Dim Scale As Vector
        Dim Angle As Vector
        Dim fixscale As Double
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
    End Structure
    ''' <summary>
    ''' Layer record, where ID and owner sit at the end rather than at the start as in the entity
    ''' records.
    ''' </summary>
    Public Structure Ver1Layers
        Dim Name() As Byte
        Dim color As Ver1AciColor
        Dim isFrozen As Boolean
        Dim IsLocked As Boolean
        Dim IsVisible As Boolean
        Dim LineType As Integer
        Dim LineWeight As LineWeight
        Dim Kalinlik As Double
        Dim Plot As Boolean
        Dim Transparency As Boolean
        ''' <summary>
        ''' Declared as Double, not Boolean, so it holds a numeric value despite its prefix.
        ''' </summary>
        Dim IsShowScale As Double
        Dim ID As Int32
        Dim owner As Int32
    End Structure
    Public Structure Ver1Layers2
        Dim Name() As Byte
        Dim color As Ver1AciColor
        Dim isFrozen As Boolean
        Dim IsLocked As Boolean
        Dim IsVisible As Boolean
        Dim LineType As Integer
        Dim LineWeight As LineWeight
        Dim Kalinlik As Double
        Dim Plot As Boolean
        Dim Transparency As Boolean
        Dim IsShowScale As Double
        Dim ID As Int32
        Dim owner As Int32
        ''' <summary>
        ''' The only addition over Ver1Layers, appended after owner.
        ''' </summary>
        Dim Description() As Byte
    End Structure
    Public Structure Ver1Leader
        Dim style As Integer
        Dim points() As PolylineVertex
        Dim DimText() As Byte
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
    End Structure
    ''' <summary>
    ''' Ver1Leader with ID and HandleNo added in front of style.
    ''' </summary>
    Public Structure Ver1Leader2
        Dim ID As Integer
        Dim HandleNo As Integer
        Dim style As Integer
        Dim points() As PolylineVertex
        Dim DimText() As Byte
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
    End Structure
    ''' <summary>
    ''' Unlike the drawn-entity records, it has no layer, line type, color, line weight or owner
    ''' fields. LightColor is a Vector rather than a Ver1AciColor.
    ''' </summary>
    Public Structure Ver1Light
        Dim LightType As Integer
        Dim ObjeID As Integer
        Dim LightPower As Double
        Dim LightColor As Vector
        Dim Uzunluk As Double
        Dim Genislik As Double
        Dim Yukseklik As Double
        Dim SpotAngle As Double
        Dim FalloffAngle As Double
        Dim IESid As Integer

    End Structure
    Public Structure Ver1Line
        ''' <summary>
        ''' Int32 and Integer name the same type in Visual Basic, so ID and HandleNo have the same
        ''' range even though they are declared differently.
        ''' </summary>
        Dim ID As Int32
        Dim HandleNo As Integer
        Dim StartPt As Vector
        Dim EndPt As Vector
        Dim Type As Int32
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
    End Structure
    ''' <summary>
    ''' One element of a multiline style, held in the Elements array of Ver1MultilineStructure.
    ''' </summary>
    Public Structure Ver1MultiLineElement
        Dim offset As Double
        Dim Color As Ver1AciColor
        Dim LineType As Int32
    End Structure
    ''' <summary>
    ''' Same fields in the same order as Ver1Polyline, with mlStyle appended at the end.
    ''' </summary>
    Public Structure Ver1Multiline
        Dim ID As Integer
        Dim HandleNo As Integer
        Dim Points() As PolylineVertex
        Dim Type As Int32
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Closed As Boolean
        Dim Border As Boolean
        Dim Filled As Boolean
        Dim Fillcolor As Ver1AciColor
        Dim mlStyle As Integer
    End Structure
    Public Structure Ver1MultilineStructure
        Dim Name() As Byte
        Dim Scale As Double
        Dim Justification As Integer
        Dim Caps_Line_Start As Boolean
        Dim Caps_Line_End As Boolean
        Dim Caps_Arc_Start As Boolean
        Dim Caps_Arc_End As Boolean
        Dim DisplayJoints As Boolean
        ''' <summary>
        ''' Because this is an array inside a value type, copying a Ver1MultilineStructure copies
        ''' only the array reference. Both copies then share the same elements, and changing an
        ''' element through one copy shows up in the other.
        ''' </summary>
        Dim Elements() As Ver1MultiLineElement
        Dim id As Integer
    End Structure
    ''' <summary>
    ''' Stores the coordinates as three separate Doubles instead of a Vector.
    ''' </summary>
    Public Structure Ver1Point
        Dim ID As Int32
        Dim HandleNo As Integer
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim Type As Int32
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
    End Structure
    Public Structure Ver1Point2
        Dim ID As Int32
        Dim HandleNo As Integer
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim Type As Int32
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        ''' <summary>
        ''' The only addition over Ver1Point, placed last.
        ''' </summary>
        Dim label() As Byte
    End Structure
    Public Structure Ver1Point3
        Dim ID As Int32
        Dim HandleNo As Integer
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim Type As Int32
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        ''' <summary>
        ''' Ver1Point3 inserts these two integers between kalinlik and label. Code that maps
        ''' Ver1Point2 fields onto this record by position would therefore shift label.
        ''' </summary>
        Dim kaynak_epsg As Integer
        Dim hedef_epsg As Integer
        Dim label() As Byte
    End Structure
    Public Structure Ver1Polyline
        Dim ID As Int32
        Dim HandleNo As Integer
        Dim Points() As PolylineVertex
        Dim Type As Int32
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Closed As Boolean
        Dim Border As Boolean
        Dim Filled As Boolean
        Dim Fillcolor As Ver1AciColor
    End Structure
    Public Structure Ver1Polyline2
        Dim ID As Int32
        Dim HandleNo As Integer
        Dim Points() As PolylineVertex
        Dim Type As Int32
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        ''' <summary>
        ''' New in Ver1Polyline2, inserted between kalinlik and Closed rather than appended.
        ''' Polyline3 and Polyline4 keep it in the same place.
        ''' </summary>
        Dim alpha As Double
        Dim Closed As Boolean
        Dim Border As Boolean
        Dim Filled As Boolean
        Dim Fillcolor As Ver1AciColor
    End Structure
    Public Structure Ver1Polyline3
        Dim ID As Int32
        Dim HandleNo As Integer
        Dim Points() As PolylineVertex
        Dim Type As Int32
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim alpha As Double
        Dim Closed As Boolean
        Dim Border As Boolean
        Dim Filled As Boolean
        Dim Fillcolor As Ver1AciColor
        ''' <summary>
        ''' Ver1Polyline3 adds this Byte array at the end of the Ver1Polyline2 field list.
        ''' </summary>
        Dim Etiket() As Byte
    End Structure
    Public Structure Ver1Polyline4
        Dim ID As Int32
        Dim HandleNo As Integer
        Dim Points() As PolylineVertex
        Dim Type As Int32
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim alpha As Double
        Dim Closed As Boolean
        Dim Border As Boolean
        Dim Filled As Boolean
        Dim Fillcolor As Ver1AciColor
        Dim Etiket() As Byte
        ''' <summary>
        ''' Ver1Polyline4 adds this Double after Etiket, and the rest of the list matches
        ''' Ver1Polyline3.
        ''' </summary>
        Dim OzelMesafe As Double
    End Structure
    Public Structure Ver1Solid3d
        Dim ID As Int32
        Dim HandleNo As Integer
        ''' <summary>
        ''' Points and Faces are both Vector arrays, and matrix is a Single array. The structure
        ''' does not fix their lengths or how they relate, so code using them must check their
        ''' bounds.
        ''' </summary>
        Dim Points() As Vector
        Dim Faces() As Vector
        Dim Name() As Byte
        Dim center As Vector
        ''' <summary>
        ''' Single precision, unlike the Double fields used for the other numeric values in this
        ''' record.
        ''' </summary>
        Dim matrix() As Single
        Dim Type As Int32
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Smooth As Boolean
        Dim ArmaturTypeID As Int32
        Dim ObjPhysicsID As Int32
    End Structure
    Public Structure Ver1Text
        Dim ID As Int32
        Dim HandleNo As Integer
        Dim Origin As Vector
        Dim MText As Boolean
        Dim Type As Int32
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Border As Boolean
        Dim Filled As Boolean
        Dim Fillcolor As Ver1AciColor
        Dim TextStyle As Int32
        ''' <summary>
        ''' FontSize is a Single while the other size-like values here, such as MLineWidth and
        ''' MlineSpacing, are Double.
        ''' </summary>
        Dim FontSize As Single
        Dim textStr() As Byte
        Dim Angle As Vector
        Dim Scale As Vector
        Dim AttributeNameID As Int32
        Dim AttachmentPoint As AttachmentPointStyle
        Dim MLineWidth As Double
        Dim MlineSpacing As Double
    End Structure
    ''' <summary>
    ''' Carries no ID, HandleNo, layer, line type or color fields. Its geometry is the Points array
    ''' plus the separate profilCoord Vector, and its name is held in KesisimhatiAdi as a Byte
    ''' array.
    ''' </summary>
    Public Structure Ver1enhSembol
        Dim TypeAlt As Int32
        Dim h As Double
        Dim profilCoord As Vector
        Dim aci As Double
        Dim Points() As PolylineVertex
        Dim owner As Int32
        Dim KesisimhatiGerilim As Int32
        Dim KesisimhatiAci As Double
        Dim YatayMesafe As Double
        Dim Max_izinverilen_DuseyMesafe As Double
        Dim Max_izinverilen_YatayMesafe As Double
        Dim Kot As Double
        Dim KesisimhatiAdi() As Byte
    End Structure
    ''' <summary>
    ''' Repeats every Ver1Text field with the same name, type and order, then adds Uniqid and
    ''' EtiketTipi at the end.
    ''' </summary>
    Public Structure Ver2Text
        Dim ID As Int32
        Dim HandleNo As Integer
        Dim Origin As Vector
        Dim MText As Boolean
        Dim Type As Int32
        Dim Layer As Int32
        Dim LineType As Int32
        Dim Color As Ver1AciColor
        Dim LineWeight As LineWeight
        Dim TypeAlt As Int32
        Dim owner As Int32
        Dim LineTypeScale As Double
        Dim kalinlik As Double
        Dim Border As Boolean
        Dim Filled As Boolean
        Dim Fillcolor As Ver1AciColor
        Dim TextStyle As Int32
        Dim FontSize As Single
        Dim textStr() As Byte
        Dim Angle As Vector
        Dim Scale As Vector
        Dim AttributeNameID As Int32
        Dim AttachmentPoint As AttachmentPointStyle
        Dim MLineWidth As Double
        Dim MlineSpacing As Double

        ''' <summary>
        ''' Uniqid is declared as Double, not as an integer type like ID and HandleNo.
        ''' </summary>
        Dim Uniqid As Double
        Dim EtiketTipi As EtiketType
    End Structure


End Class
