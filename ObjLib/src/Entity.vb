Option Explicit On 
Imports Tao.OpenGl
Imports System.Reflection
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports A.Selectors
Imports A.Collections
Imports A.Editors
Imports A.Converters

''' <summary>
'''     Abstract base class for all other entities.
'''     Namespace: <see cref="ObjLib"/>
''' </summary>
''' <remarks>
'''     Needed to simplify <see cref="Layer"/>, <see cref="Color"/>, <see cref="ID"/>,
'''     <see cref="LinetypeScale"/>, <see cref="MyLineweight"/> and <see cref="StrLineType"/>
'''     property handling in derived entity classes.
'''     <para>
'''         Besides declaring them this class has no "own" base
'''         functionality that should be reused by derived entity classes.
'''     </para>
''' </remarks>
Public MustInherit Class Entity

    ''' <summary>
    '''     Identification number in entity-/block-collection.
    ''' </summary>
    Public ID As Int32
    ''' <summary>
    '''     Main entity type
    ''' </summary>
    Public Type As Int32
    ''' <summary>
    '''     Alternative entity type / description
    ''' </summary>
    Public TypeAlt As Int32
    ''' <summary>
    '''     Type and TypeAlt values under the names galneza compares them with.
    ''' </summary>
    Public Enum Types
        PolyLineType = EntityType.PolyLine
        TextType = EntityType.Text
        BlockType = EntityType.Insert
    End Enum
    Public Enum alTypes
        EdsHatlariType = EntityType.iletken
        EdsBlokType = EntityType.planlama_direk
        EtiketType = EntityType.planlama_text_etiket
    End Enum
    ''' <summary>
    '''     Layer of the entity.
    ''' </summary>
    Public _Layer As Layers
    ''' <summary>
    '''     True color of the entity.
    ''' </summary>
    Public _Color As AciColor

    ''' <summary>
    '''     Scale of the line-type.
    ''' </summary>
    Public _LineTypeScale As Double
    ''' <summary>
    '''     Line-weight of the entity.
    ''' </summary>
    Public _LineWeight As New LineWeight

    ''' <summary>
    '''     Object limits.
    ''' </summary>
    Public BOundingBox As New Drawing.RectangleF(0, 0, 1, 1)

    ''' <summary>
    '''     Yes / no is the entity drawn dashed?
    ''' </summary>
    Public kesikliCizgi As Boolean

    Public CubeNo As Integer
    ''' <summary>
    '''     Property needed for cube hit test / drawing
    ''' </summary>
    Public isaret As Integer

    ''' <summary>
    '''     Collection of grip-points.
    ''' </summary>
    Public GripPoints() As Vector

    ''' <summary>
    '''     Yes / no is entity already selected?
    ''' </summary>
    Public Selected As Boolean
    ''' <summary>
    '''     Pointer related to given entity
    ''' </summary>
    Public Handle As IntPtr ' pointer to the entity

    ''' <summary>
    '''     Thickness of the entity.
    ''' </summary>
    Public kalinlik As Double

    ''' <summary>
    '''     Yes / no is entity drawable?
    ''' </summary>
    Public cizilebilir As Int32


    ''' <summary>
    '''     Line-type (dashed, solid, hidden, ...) of the entity
    ''' </summary>
    Public MyLineType As CizgiTipi

    ''' <summary>
    '''     Owner of the entity.
    ''' </summary>
    Public owner As String

    ''' <summary>
    '''     Hash value to temporarily identify imported entities / items.
    ''' </summary>
    Public dxfhandle As String

    ''' <summary>
    '''     Group number of the given entity.
    ''' </summary>
    Public GroupNo As String

    ''' <summary>
    '''     Key-value pair of Attribute definitions (i.e. ATTDEF dxf tag and its value).
    ''' </summary>
    ''' <remarks>
    '''     A single Block can have more than one <c>Attributes</c> definitions.
    ''' </remarks>
    Public Attributes As Dictionary(Of String, AttributeStructureShort)

#Region "Must Overrides"

    ''' <summary>
    '''     Virtual move-op. Accepts delta numbers for translation in X, Y, Z.
    ''' </summary>
    ''' <param name="dx">delta in X</param>
    ''' <param name="dy">delta in Y</param>
    ''' <param name="dz">delta in Z</param>
    Public MustOverride Sub Move(dx As Double, dy As Double, dz As Double)

    ''' <summary>
    '''     Virtual move-op. Accepts delta numbers for translation in X, Y, Z.
    ''' </summary>
    ''' <param name="dx">delta in X</param>
    ''' <param name="dy">delta in Y</param>
    ''' <param name="dz">delta in Z</param>
    Public MustOverride Sub MoveEnd(dx As Double, dy As Double, dz As Double)

    ''' <summary>
    '''     Virtual mirror function. Takes source and target point (<see cref="Vector">vectors</see>) as args.
    ''' </summary>
    ''' <param name="p1">first / source point</param>
    ''' <param name="p2">second / target point</param>
    Public MustOverride Sub Mirror(p1 As Vector, p2 As Vector)

    ''' <summary>
    '''     Virtual mirror function. Takes source and target point (<see cref="Vector">vectors</see>) as args.
    ''' </summary>
    ''' <param name="p1">first / source point</param>
    ''' <param name="p2">second / target point</param>
    Public MustOverride Sub MirrorEnd(p1 As Vector, p2 As Vector)

    ''' <summary>
    '''     Virtual rotate function. Takes prime, axis points and angle (as <see cref="[Double]">Double</see>) as args.
    ''' </summary>
    ''' <param name="p1">first / source point</param>
    ''' <param name="EksenPt2">second point as end point of rotation axis. First point (<paramref name="p1"/>)
    ''' is the start point of axis.
    ''' </param>
    ''' <param name="Aci">rotation angle</param>
    Public MustOverride Sub Rotate(p1 As Vector, EksenPt2 As Vector, Aci As Double)

    ''' <summary>
    '''     Virtual rotate function. Takes prime, axis points and angle (as <see cref="[Double]">Double</see>) as args.
    ''' </summary>
    ''' <param name="p1">first / source point</param>
    ''' <param name="EksenPt2">second point as end point of rotation axis. First point (<paramref name="p1"/>) is
    '''     the start point of axis.
    ''' </param>
    ''' <param name="Aci">rotation angle</param>
    Public MustOverride Sub RotateEnd(p1 As Vector, EksenPt2 As Vector, Aci As Double)

    ''' <summary>
    '''     Virtual scale function.
    ''' </summary>
    ''' <param name="p1">prime point</param>
    ''' <param name="sFactor">scale factor as point (p X, p Y, p Z)</param>
    Public MustOverride Sub ScaleEnd(p1 As Vector, sFactor As Vector)

    ''' <summary>
    '''     Main drawing function of each entity.
    ''' </summary>
    Public MustOverride Sub Draw()

    ''' <summary>
    '''     Returns exact copy of itself.
    ''' </summary>
    ''' <param name="Obj">Target object for cloning itself. Type of source and copied object are identical.</param>
    Public MustOverride Sub Clone(ByRef Obj As Entity)

    ''' <summary>
    '''     Used to send a collection of properties to property window.
    ''' </summary>
    ''' <param name="Prop">References <see cref="ArrayList"/> of properties.
    ''' Includes all relevant data of the given object.
    ''' </param>
    Public MustOverride Sub GetProperties(ByRef Prop As ArrayList)

    ''' <summary>
    '''     Used to read a collection of properties from property window back to the item.
    ''' </summary>
    ''' <param name="Prop">Current <see cref="ArrayList"/> of properties.
    ''' Includes all relevant data of the given object.
    ''' </param>
    Public MustOverride Sub SetProperties(Prop As ArrayList)

    ''' <summary>
    '''     Used to fine tune low level GDI print functions.
    ''' </summary>
    ''' <param name="Gr"><see cref="Graphics">Graphics</see> object</param>
    ''' <param name="pen1"><see cref="Pen"/> object</param>
    ''' <param name="Panpt">Center of panning operations.</param>
    ''' <param name="scale1">3 dimensional scaling <see cref="Vector">vector</see>.</param>
    Public MustOverride Sub Print(Gr As Graphics, pen1 As Pen, Panpt As Vector, scale1 As Vector)

    ''' <summary>
    '''     Re-creates the line-weight of an entity.
    ''' </summary>
    Public MustOverride Sub LineWeightUpdate()

    ''' <summary>
    '''     This method updates bounding box of an entity.
    ''' </summary>
    Public MustOverride Sub BBoxupdate()

    ''' <summary>
    '''     Function that creates arrays of points in rubberband like -but screen only- drawing process.
    ''' </summary>
    ''' <param name="PolyPoints"> Collection of array of polyline points <see cref="PolylineVertex">PolylineVertex</see>.</param>
    ''' <param name="newMousePt">Temporary point of the mouse in "live" drawing mode.</param>
    Public MustOverride Sub EkrandaCizim(PolyPoints As PolylineVertex(), newMousePt As Vector)

    Public MustOverride Function GetList() As String

    Public MustOverride Sub regen()

    ''' <summary>
    '''     Class-specific re-drawing.
    ''' </summary>
    Public MustOverride Sub drawalt()

    ''' <summary>
    '''     Moves the selected class-specific grip point in X, Y, Z direction.
    ''' </summary>
    ''' <param name="GripNo">Number of current grip based on class definitions.</param>
    ''' <param name="Pt">Point to perform the action. Point of the grip in and of itself.</param>
    ''' <param name="rawcoord">Raw coordinate (Pt). Absolute position of mouse.</param>
    Public MustOverride Sub MoveGrip(GripNo As Int32, Pt As Vector, rawcoord As Vector)

    ''' <summary>
    '''     Moves the selected class-specific grip point in X, Y, Z direction - after detecting mouse button release.
    ''' </summary>
    ''' <param name="GripNo">Number of current grip based on class definitions.</param>
    ''' <param name="Pt">Point to perform the action. Point of the grip in and of itself.</param>
    ''' <param name="rawcoord">Raw coordinate (Pt). Absolute position of mouse.</param>
    Public MustOverride Sub MoveGripEnd(GripNo As Int32, Pt As Vector, rawcoord As Vector)

#End Region


#Region "Public Properties"

    ''' <summary>
    '''     Layer name of the entity
    ''' </summary>
    <DisplayName("Layer")>
    <TypeConverter(GetType(UITypeEditor_Layer))>
    <Category("General")>
    Public Property Layer() As String
        Get
            ' Unlike Color, this getter has no default. It requires _Layer to be set.
            Return _Layer.Name
        End Get
        Set(value As String)
            'Layer removing and adding
            If _Layer IsNot Nothing And Handle <> 0 AndAlso _Layer.Name <> value Then
                ' The handle is moved between layers only when a layer exists, Handle is non-zero
                ' and the name actually changes. Setting the same name again leaves membership and
                ' selection untouched.
                _Layer.CollectionEntities.Remove(Handle)
                ' add to new layer.
                'entity is already in .Entities
                'so insert it to collectionentities only
                CType(ActiveDoc1.LayerTable.Items.cu(value), Layers).CollectionEntities.Add(Handle)
                'Unselect
                Me.Selected = False
            End If
            ' _Layer is assigned even when the membership move above was skipped. With no layer
            ' yet or a zero Handle, the entity gets its layer without its handle being added to
            ' CollectionEntities.
            _Layer = ActiveDoc1.LayerTable.Items.cu(value)
            regen()
        End Set
    End Property

    ''' <summary>
    '''     True color of the entity
    ''' </summary>
    <Category("General")>
    <EditorAttribute(GetType(UITypeEditor_Layer_color), GetType(Drawing.Design.UITypeEditor))>
    <Description("True color of the object.")>
    Public Property Color() As AciColor
        Get
            ' The default is created on first read, so this getter never returns Nothing.
            If _Color Is Nothing Then
                _Color = New AciColor(256)
            End If
            ' Reading Color also sets the shared SecilenLayerColor to this entity's layer colour.
            ' The drop-down's row 0 swatch reads that value, so it shows the layer colour of
            ' whichever entity's Color was read last. This line requires _Layer to be set.
            SecilenLayerColor = _Layer.color
            Return _Color
        End Get
        Set(value As AciColor)
            _Color = value
            regen()
        End Set
    End Property

    ''' <summary>
    '''     Number of entity - not for drag, draw, move, etc. operations.
    ''' </summary>
    <DisplayName("ID")>
    <Category("General")>
    <DefaultValue("")>
    <[ReadOnly](True)>
    Public Property mmID() As Double
        Get
            ' The setter is empty, so values typed into the grid are discarded. ID is shown as a
            ' Double.
            Return ID
        End Get
        Set(value As Double)
        End Set
    End Property


    ''' <summary>
    '''     Scale of the line-type
    ''' </summary>
    <DisplayName("Linetype scale")>
    <Category("General")>
    <DefaultValue("")>
    <[ReadOnly](False)>
    Public Property LinetypeScale() As Double
        Get
            Return _LineTypeScale
        End Get
        Set(value As Double)
            _LineTypeScale = value
            ' Every property change calls regen so the entity reflects the new value at once.
            regen()
        End Set
    End Property

    ''' <summary>
    '''     Object line-weight.
    ''' </summary>
    <DisplayName("Lineweight")>
    <TypeConverter(GetType(UITypeEditor_LineWeight))>
    <Category("General")>
    Public Property MyLineweight() As [String]
        Get
            Return EnumDescriptionTypeConverter.GetEnumDescription(_LineWeight)
        End Get
        Set(value As [String])
            ' The text is a weight's description, as the getter gives it, or its name.
            _LineWeight = EnumDescriptionTypeConverter.GetEnumValue(GetType(LineWeight), value)
            regen()
        End Set
    End Property

    ''' <summary>
    '''     Line (dash) definition of the object.
    ''' </summary>
    <DisplayName("Linetype")>
    <TypeConverter(GetType(UITypeEditor_DashLine))>
    <Category("General")>
    Public Property StrLineType() As [String]
        Get
            Return MyLineType.name
        End Get
        Set(value As [String])
            ' Only a name present in HattipList changes the line type. An unknown name is ignored
            ' without regen, and the first match ends the search.
            For Each CizgiTipi1 As CizgiTipi In ActiveDoc1.HattipList
                If CizgiTipi1.name = value Then
                    MyLineType = ActiveDoc1.HattipList.obcizgiHat(value)
                    regen()
                    Exit Property
                End If
            Next
        End Set
    End Property

#End Region

End Class

''' <summary>
'''     Color drop down selector
''' </summary>
Public Class LayerColor
    : Inherits ListBox

    Private _colorIndex As String
    ' Row texts and the keys of the colour names.
    Private Const sByLayer As String = "ByLayer"
    Private Const sPlot As String = "Plot"
    Private Const sComma As String = ","
    Private Const sDefaultColorsInCollection As String = "sDefaultColorsInCollection"
    Private Const sTuruncu As String = "Turuncu"
    Private Const sred As String = "red"
    Private Const syellow As String = "yellow"
    Private Const sGreen As String = "Green"
    Private Const sTurkuaz As String = "Turkuaz"
    Private Const sblue As String = "blue"
    Private Const sMor As String = "Mor"
    Private Const swhite As String = "white"
    Private Const sBlack As String = "Black"
    Private _toEditor As System.Windows.Forms.Design.IWindowsFormsEditorService

    Public Sub New(ColorIndex1 As AciColor, editor_service As System.Windows.Forms.Design.IWindowsFormsEditorService)

        MyBase.New()

        Me.Height = 250
        _toEditor = editor_service
        Dim itemCount As Int32 = 0
        ' One placeholder item is added per entry in MyColors, plus one more at the end, giving
        ' MyColors.Count + 1 rows. The stored text is never shown; DrawItem builds each label from
        ' the row index.
        For colorNo As Object = 1 To ActiveDoc1.MyColors.Count
            Me.Items.Add(sTuruncu)
            itemCount += 1
        Next colorNo
        Me.Items.Add(sTuruncu)
        Try
            ' Collection positions below 9 are shown one row later, and the rest one row earlier.
            ' For example, position 3 selects row 4 and position 20 selects row 19. An
            ' out-of-range row throws, the Catch swallows it, and nothing is selected.
            If ColorIndex1.CollectionSiraNo < 9 Then
                Me.SelectedIndex = ColorIndex1.CollectionSiraNo + 1
            Else
                Me.SelectedIndex = ColorIndex1.CollectionSiraNo - 1
            End If


        Catch ex As Exception

        End Try
        ' Owner drawing with a fixed 18 px row height is set after the items are added. DrawItem
        ' then paints every row.
        DrawMode = DrawMode.OwnerDrawFixed
        ItemHeight = 18
    End Sub

    Public Property LayerColorIndex() As Integer
        Get
            ' The index is stored as text and converted back on every read.
            Return CInt(_colorIndex)
        End Get

        Set(value As Integer)
            Me._colorIndex = value
        End Set
    End Property

    Private Sub ColorImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MyBase.Click

        ' The click closes the hosting drop-down only when an editor service was supplied. Without
        ' one, clicking just selects the row.
        If Me._toEditor IsNot Nothing Then
            Me._toEditor.CloseDropDown()
        End If
    End Sub

    Private Sub ColorImage_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) _
        Handles MyBase.DrawItem

        Dim F1 As Font
        ' Row 1 and the Count row never assign itemColor. Their swatch is filled with this empty,
        ' fully transparent colour, so only its black border is visible.
        Dim itemColor As Color = New Color
        Dim str1 As String = sTuruncu
        Dim emsize As Single = 8
        Dim fontFamily1 As FontFamily = FontFamily.GenericSansSerif
        ' A negative index, as for an empty list, draws nothing at all.
        If e.Index >= 0 Then

            Select Case e.Index
                Case 0
                    F1 = New Drawing.Font(fontFamily1, emsize, FontStyle.Regular)
                    str1 = sByLayer

                    ' Row 0 takes its swatch from the value last stored in SecilenLayerColor by
                    ' the Color getter, not from this list's own data.
                    Dim i1 As AciColor = SecilenLayerColor
                    itemColor = Color.FromArgb(i1.R, i1.G, i1.B)
                Case 1
                    F1 = New Drawing.Font(fontFamily1, emsize, FontStyle.Regular)
                    str1 = sPlot
                Case Is <= 10
                    ' Rows 2 to 10 map to colour numbers 1 to 9. Each of those numbers has a named
                    ' case below, so this numeric label is always replaced.
                    str1 = sDefaultColorsInCollection & e.Index - 1
                    Select Case e.Index - 1
                        Case 1
                            str1 = sDefaultColorsInCollection & GetStr(sTuruncu)
                        Case 2
                            str1 = sDefaultColorsInCollection & GetStr(sred)
                        Case 3
                            str1 = sDefaultColorsInCollection & GetStr(syellow)
                        Case 4
                            str1 = sDefaultColorsInCollection & GetStr(sGreen)
                        Case 5
                            str1 = sDefaultColorsInCollection & GetStr(sTurkuaz)
                        Case 6
                            str1 = sDefaultColorsInCollection & GetStr(sblue)
                        Case 7
                            str1 = sDefaultColorsInCollection & GetStr(sMor)
                        Case 8
                            str1 = sDefaultColorsInCollection & GetStr(swhite)
                        Case 9
                            str1 = sDefaultColorsInCollection & GetStr(sBlack)

                    End Select
                    F1 = New Drawing.Font(fontFamily1, emsize, FontStyle.Regular)

                    Dim r As Int32
                    Dim g As Int32
                    Dim b As Int32
                    ' The swatch colour comes from the colour number, not the row. For example,
                    ' row 2 uses colour 1 and row 10 uses colour 9.
                    getColor(e.Index - 1, r, g, b)
                    itemColor = Color.FromArgb(r, g, b)
                ' The case order matters: "Is <= 10" is tested first, so this row matches only
                ' when MyColors.Count is above 10. With 8 colours, for example, row 8 falls into
                ' the standard-colour case instead.
                Case ActiveDoc1.MyColors.Count
                    str1 = sDefaultColorsInCollection & GetStr(sPlot)
                Case Else
                    ' Rows above 10 (other than the Count row) read MyColors at e.Index + 1. For
                    ' example, row 11 shows MyColors(12) and row 20 shows MyColors(21).
                    With ActiveDoc1.MyColors(e.Index + 1)
                        str1 = CStr(sDefaultColorsInCollection & .Red & sComma & .Green & sComma & .Blue)

                        itemColor = Color.FromArgb(
                            .Red, .Green, .Blue)
                    End With
            End Select

            e.DrawBackground()
            ' The swatch is a square with side ItemHeight minus 5. With ItemHeight 18 that is 13
            ' px, placed at x 6 and 2 px below the row top. The text then starts at x 26 when the
            ' bounds start at 0.
            Dim rect1 As Rectangle = New Rectangle(6, e.Bounds.Top + 2, e.Bounds.Height - 5, e.Bounds.Height - 5)
            Using itemBrush As New SolidBrush(itemColor)
                e.Graphics.FillRectangle(itemBrush, rect1)
            End Using
            e.Graphics.DrawRectangle(Pens.Black, rect1)

            ' This replaces any font chosen in the cases above, so every row uses the same regular
            ' 8-point sans-serif font.
            If F1 IsNot Nothing Then F1.Dispose()
            F1 = New Drawing.Font(fontFamily1, emsize, FontStyle.Regular)
            e.Graphics.DrawString(str1, F1, Brushes.Black,
                                  New RectangleF(e.Bounds.X + rect1.Width + 13, e.Bounds.Y + 2, e.Bounds.Width,
                                                e.Bounds.Height))
            e.DrawFocusRectangle()
            ' Excluding the row's bounds from the clip keeps any later drawing on this Graphics
            ' from painting over the row.
            e.Graphics.ExcludeClip(e.Bounds)
            F1.Dispose()
            F1 = Nothing

        End If
    End Sub

End Class
