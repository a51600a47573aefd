' Supplies the property grid with a closed drop-down of image names and defines the layer record
' that drawing entities belong to. CizimImageList rebuilds its list from the active document's
' block table each time the grid asks for values. Layers holds a layer's display flags, color,
' line type and weight, and the IntPtr handles of its entities. It can pin itself behind a
' GCHandle-based IntPtr and write its name, visibility and color as XML. Setting its lineweight
' through the grid recomputes the on-screen thickness Kalinlik, which also reads the active view,
' so both classes depend on ActiveDoc1 being set.
Imports Tao.OpenGl
Imports System.Xml
Imports DotNetCoords
Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Property-grid converter that turns a string property into a drop-down of the images installed in
''' the active document; the list is built fresh on every call, so it follows changes to
''' BlockTanimlari without caching.
''' </summary>
Public Class CizimImageList
    Inherits System.ComponentModel.StringConverter
    ' Indicates whether values are selectable
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As _
    Boolean
        ' Returning True indicates you'll be supplying standard values
        Return True
    End Function
    ''' <summary>
    '''     ComboBox'a eklenecek değerler
    ''' </summary>
    ''' <param name="context"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As _
    System.ComponentModel.TypeConverter.StandardValuesCollection
        Dim liste As Collection = New Collection
        ' Every entry of BlockTanimlari must be an InstalledImageStructure, since CType throws
        ' InvalidCastException for any other item and the grid then gets no list; an empty table
        ' yields an empty drop-down.
        For Each block As Object In ActiveDoc1.BlockTanimlari
            Dim deger As InstalledImageStructure
            deger = CType(block, InstalledImageStructure)
            ' Names are added in table order, and Collection.Add without a key keeps duplicate
            ' names as separate entries.
            liste.Add(deger.imageName)
        Next

        Return New StandardValuesCollection(liste)
    End Function
    ''' <summary>
    '''     Combobox'dan başka bir değer girilmesin http://forums.developer.com/showthread.php?t=3122
    ''' </summary>
    ''' <param name="context"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As _
    Boolean
        ' True limits the grid to the listed image names only.
        Return True
    End Function
End Class

''' <summary>
''' A layer's display settings and its member entities; only the parameterised constructor pins a
''' handle to the layer.
''' </summary>
Public Class Layers
    ''' <summary>
    ''' Rengi
    ''' </summary>
    ''' <remarks></remarks>
    Public color As New AciColor(7) ' white color
    ''' <summary>
    ''' Dondurulmuş mu?
    ''' </summary>
    ''' <remarks></remarks>
    Public isFrozen As Boolean
    ''' <summary>
    ''' Kilitlenmiş mi?
    ''' </summary>
    ''' <remarks></remarks>
    Public IsLocked As Boolean
    ''' <summary>
    ''' Görülebilirlik
    ''' </summary>
    ''' <remarks></remarks>
    Public IsVisible As Boolean = True
    ''' <summary>
    ''' Çizgi Tipi
    ''' </summary>
    ''' <remarks></remarks>
    Public LineType As CizgiTipi
    ''' <summary>
    ''' Çizgi kalınlığı
    ''' </summary>
    ''' <remarks></remarks>
    Public _LineWeight As LineWeight
    ''' <summary>
    ''' On-screen thickness set by LineKalinlikAyarla from the lineweight; it stays 0 until that
    ''' method runs, and is never below 1 afterwards.
    ''' </summary>
    Public Kalinlik As Double
    ''' <summary>
    ''' Ekrana yazdırma
    ''' </summary>
    ''' <remarks></remarks>
    Public Plot As Boolean = True
    ''' <summary>
    ''' Şeffaflık
    ''' </summary>
    ''' <remarks></remarks>
    Public Transparency As Boolean
    ''' <summary>
    ''' Layer Adımız 
    ''' </summary>
    ''' <remarks></remarks>
    Public Name As String
    ''' <summary>
    ''' OpenGl içindeki ID'mizi saklamak için
    ''' </summary>
    ''' <remarks></remarks>
    Public GlID As Integer
    ''' <summary>
    ''' Owner tag'lerini saklar
    ''' </summary>
    ''' <remarks></remarks>
    Public Owner As String
    ''' <summary>
    ''' Scale'ın neresinden itibaren gözüksün Mesela ilk 10 değer arasından sadece istenen layerlar gözüksün yada gözükmesin 
    ''' </summary>
    ''' <remarks></remarks>
    Public IsShowScale As Double
    ''' <summary>
    ''' Layer içindeki elemanlar
    ''' </summary>
    ''' <remarks></remarks>
    Public CollectionEntities As New List(Of IntPtr)
    ''' <summary>The layer's entities under the names the dialogs walk them by (LineWeightForm, LineTypeForm, DimentionOption, MultiLineForm, BlockEditTabForm).</summary>
    Public ReadOnly Property Childrens As List(Of IntPtr)
        Get
            ' All five list properties return this same instance, not a copy, so adding or
            ' removing through any of them changes CollectionEntities itself.
            Return CollectionEntities
        End Get
    End Property
    Public ReadOnly Property Entities As List(Of IntPtr)
        Get
            Return CollectionEntities
        End Get
    End Property
    Public ReadOnly Property EntTable As List(Of IntPtr)
        Get
            Return CollectionEntities
        End Get
    End Property
    Public ReadOnly Property HandlersList As List(Of IntPtr)
        Get
            Return CollectionEntities
        End Get
    End Property
    ''' <summary>IsVisible under the name DimentionOption reads.</summary>
    Public ReadOnly Property Visible As Boolean
        Get
            Return IsVisible
        End Get
    End Property
    Public ReadOnly Property Items As List(Of IntPtr)
        Get
            Return CollectionEntities
        End Get
    End Property
    ''' <summary>isFrozen under the name MultiLineForm reads.</summary>
    Public ReadOnly Property Frozen As Boolean
        Get
            Return isFrozen
        End Get
    End Property
    ''' <summary>
    ''' Handle Numarası
    ''' </summary>
    ''' <remarks></remarks>
    Public Handle As IntPtr
    ''' <summary>
    ''' Layer Description
    ''' </summary>
    ''' <remarks></remarks>
    Public Description As String
    ''' <summary>
    ''' Lineweight defaults to Default1 and Plot to True; Kalinlik is not computed here and stays 0
    ''' until LineKalinlikAyarla or the MyLineweight setter runs.
    ''' </summary>
    Public Sub New(Name1 As String, color1 As AciColor, isfrozen1 As Boolean, isLocked1 As Boolean, isVisible1 As Boolean, LineType1 As CizgiTipi, Optional Lineweight1 As LineWeight = LineWeight.Default1, Optional Plot1 As Boolean = True)
        Name = Name1
        color = color1
        isFrozen = isfrozen1
        IsLocked = isLocked1
        IsVisible = isVisible1
        LineType = LineType1
        _LineWeight = Lineweight1
        Plot = Plot1
        Dim handlex As New System.Runtime.InteropServices.GCHandle
        ' GCHandle.Alloc with the default Normal type keeps this layer reachable by the garbage
        ' collector while the handle is allocated; ToIntPtr gives an IntPtr that
        ' GCHandle.FromIntPtr(Handle).Target maps back to this layer.
        handlex = GCHandle.Alloc(Me)
        Handle = GCHandle.ToIntPtr(handlex)
        ' Clearing the local struct does not free the allocation; the handle stays valid through
        ' Handle.
        handlex = Nothing

    End Sub
    ''' <summary>
    ''' Leaves Handle as IntPtr.Zero and keeps the field initialiser defaults: color index 7,
    ''' visible and plotted.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Function Clone() As Layers
        Dim copy As New Layers
        ' MemberwiseClone makes a shallow copy that replaces the instance created above; the copy
        ' shares the same AciColor object and the same Handle value, which still resolves to this
        ' original layer.
        copy = Me.MemberwiseClone()
        ' Gives the copy its own empty entity list so entities added to one layer do not appear in
        ' the other; the original's entities are not carried over.
        copy.CollectionEntities = New List(Of IntPtr)
        Return copy
    End Function
    ''' <summary>
    ''' Writes one complete, balanced Layer element to an already open writer, with element names
    ''' taken from rm; frozen, locked, plot, line type and lineweight are not written.
    ''' </summary>
    Public Sub xmlWrite(XmlWrt As XmlWriter)
        With XmlWrt
            .WriteStartElement(rm.Layer)
            .WriteStartElement(rm.Id)
            ' The Id element holds the rm.BlockBaslik resource text, not GlID or Handle.
            .WriteString(rm.BlockBaslik)
            .WriteEndElement()
            .WriteStartElement(rm.Name)
            .WriteString(Name)
            .WriteEndElement()
            .WriteStartElement(rm.IsVisible)
            ' CStr on a Boolean gives "True" or "False".
            .WriteString(CStr(IsVisible))
            .WriteEndElement()
            .WriteStartElement(rm.Color)
            .WriteString(CStr(color.Index))
            .WriteEndElement()
            .WriteStartElement(rm.IsTrueColor)
            .WriteString(CStr(color.UseTrueColor))
            .WriteEndElement()
            .WriteStartElement(rm.Fcol)
            ' Joins the components with rm.Virgul, so a color with R 255, G 0, B 0 is written as
            ' 255, separator, 0, separator, 0.
            .WriteString(CStr(color.R) & rm.Virgul & CStr(color.G) & rm.Virgul & CStr(color.B))
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub

    <DisplayName("Lineweight")>
    <TypeConverter(GetType(UITypeEditor_LineWeight))>
    <CategoryAttribute("General")>
    Public Property MyLineweight() As String
        Get

            Dim lineweigtdeger As Integer
            ' Maps each weight to a position one step apart in ascending width: Default1 gives 2,
            ' W0 gives 3, up to W211 giving 26; a value not listed leaves 0, returned as "0".
            Select Case _LineWeight
                Case LineWeight.Default1
                    lineweigtdeger = 2
                Case LineWeight.W0
                    lineweigtdeger = 3
                Case LineWeight.W5
                    lineweigtdeger = 4
                Case LineWeight.W9
                    lineweigtdeger = 5
                Case LineWeight.W13
                    lineweigtdeger = 6
                Case LineWeight.W15
                    lineweigtdeger = 7
                Case LineWeight.W18
                    lineweigtdeger = 8
                Case LineWeight.W20
                    lineweigtdeger = 9
                Case LineWeight.W25
                    lineweigtdeger = 10
                Case LineWeight.W30
                    lineweigtdeger = 11
                Case LineWeight.W35
                    lineweigtdeger = 12
                Case LineWeight.W40
                    lineweigtdeger = 13
                Case LineWeight.W50
                    lineweigtdeger = 14
                Case LineWeight.W53
                    lineweigtdeger = 15
                Case LineWeight.W60
                    lineweigtdeger = 16
                Case LineWeight.W70
                    lineweigtdeger = 17
                Case LineWeight.W80
                    lineweigtdeger = 18
                Case LineWeight.W90
                    lineweigtdeger = 19
                Case LineWeight.W100
                    lineweigtdeger = 20
                Case LineWeight.W106
                    lineweigtdeger = 21
                Case LineWeight.W120
                    lineweigtdeger = 22
                Case LineWeight.W140
                    lineweigtdeger = 23
                Case LineWeight.W158
                    lineweigtdeger = 24
                Case LineWeight.W200
                    lineweigtdeger = 25
                Case LineWeight.W211
                    lineweigtdeger = 26
            End Select
            Return CStr(lineweigtdeger)
        End Get
        Set(ByVal Value As String)
            Try
                ' The text is parsed and stored as the LineWeight value itself. A non-numeric
                ' string makes CInt throw before the assignment, and the empty Catch then leaves
                ' both _LineWeight and Kalinlik unchanged. If the recomputation throws instead,
                ' the new weight is kept alongside the old Kalinlik.
                _LineWeight = CInt(Value)
                LineKalinlikAyarla(_LineWeight)
            Catch ex As Exception
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Computes Kalinlik in two steps: first a fallback width in millimetres taken from the active
    ''' view's Cx, then the width for the requested weight, which replaces the fallback for every
    ''' weight except Default1.
    ''' </summary>
    Public Sub LineKalinlikAyarla(LineweightName As Integer)
        Dim DefaultKalinlik As Single = 1
        Dim dataayad As Object
        ' Cx is read late-bound as Object and compared with each weight in turn; if it matches
        ' none, the fallback stays at 1 mm.
        dataayad = ActiveDoc1.Activeview.Cx
        If dataayad = LineWeight.W0 Then
            DefaultKalinlik = 0.01
        ElseIf dataayad = LineWeight.W5 Then
            DefaultKalinlik = 0.05
        ElseIf dataayad = LineWeight.W9 Then
            DefaultKalinlik = 0.09
        ElseIf dataayad = LineWeight.W13 Then
            DefaultKalinlik = 0.13
        ElseIf dataayad = LineWeight.W15 Then
            DefaultKalinlik = 0.15
        ElseIf dataayad = LineWeight.W18 Then
            DefaultKalinlik = 0.18
        ElseIf dataayad = LineWeight.W20 Then
            DefaultKalinlik = 0.2
        ElseIf dataayad = LineWeight.W25 Then
            DefaultKalinlik = 0.25
        ElseIf dataayad = LineWeight.W30 Then
            DefaultKalinlik = 0.3
        ElseIf dataayad = LineWeight.W35 Then
            DefaultKalinlik = 0.35
        ElseIf dataayad = LineWeight.W40 Then
            DefaultKalinlik = 0.4
        ElseIf dataayad = LineWeight.W50 Then
            DefaultKalinlik = 0.5
        ElseIf dataayad = LineWeight.W53 Then
            DefaultKalinlik = 0.53
        ElseIf dataayad = LineWeight.W60 Then
            DefaultKalinlik = 0.6
        ElseIf dataayad = LineWeight.W70 Then
            DefaultKalinlik = 0.7
        ElseIf dataayad = LineWeight.W80 Then
            DefaultKalinlik = 0.8
        ElseIf dataayad = LineWeight.W90 Then
            DefaultKalinlik = 0.9
        ElseIf dataayad = LineWeight.W100 Then
            DefaultKalinlik = 1
        ElseIf dataayad = LineWeight.W106 Then
            DefaultKalinlik = 1.06
        ElseIf dataayad = LineWeight.W120 Then
            DefaultKalinlik = 1.2
        ElseIf dataayad = LineWeight.W140 Then
            DefaultKalinlik = 1.4
        ElseIf dataayad = LineWeight.W158 Then
            DefaultKalinlik = 1.58
        ElseIf dataayad = LineWeight.W200 Then
            DefaultKalinlik = 2
        ElseIf dataayad = LineWeight.W211 Then
            DefaultKalinlik = 2.11
        End If
        Select Case LineweightName
            ' Default1 keeps the width found from the view's Cx, or 1 mm if Cx matched no weight.
            Case LineWeight.Default1
                DefaultKalinlik = DefaultKalinlik
            Case LineWeight.W0
                DefaultKalinlik = 0.01
            Case LineWeight.W5
                DefaultKalinlik = 0.05
            Case LineWeight.W9
                DefaultKalinlik = 0.09
            Case LineWeight.W13
                DefaultKalinlik = 0.13
            Case LineWeight.W15
                DefaultKalinlik = 0.15
            Case LineWeight.W18
                DefaultKalinlik = 0.18
            Case LineWeight.W20
                DefaultKalinlik = 0.2
            Case LineWeight.W25
                DefaultKalinlik = 0.25
            Case LineWeight.W30
                DefaultKalinlik = 0.3
            Case LineWeight.W35
                DefaultKalinlik = 0.35
            Case LineWeight.W40
                DefaultKalinlik = 0.4
            Case LineWeight.W50
                DefaultKalinlik = 0.5
            Case LineWeight.W53
                DefaultKalinlik = 0.53
            Case LineWeight.W60
                DefaultKalinlik = 0.6
            Case LineWeight.W70
                DefaultKalinlik = 0.7
            Case LineWeight.W80
                DefaultKalinlik = 0.8
            Case LineWeight.W90
                DefaultKalinlik = 0.9
            Case LineWeight.W100
                DefaultKalinlik = 1
            Case LineWeight.W106
                DefaultKalinlik = 1.06
            Case LineWeight.W120
                DefaultKalinlik = 1.2
            Case LineWeight.W140
                DefaultKalinlik = 1.4
            Case LineWeight.W158
                DefaultKalinlik = 1.58
            Case LineWeight.W200
                DefaultKalinlik = 2
            Case LineWeight.W211
                DefaultKalinlik = 2.11
        End Select
        'alttaki sayı kaç mm olduğunu gösteriyor
        Kalinlik = DefaultKalinlik * EkranKalinlikAyari / 2.645833333
        ' Clamps the result so no line is drawn thinner than 1; the W25 example above becomes 1.
        If Kalinlik < 1 Then
            Kalinlik = 1
        End If
    End Sub
''' <summary>
''' Nested resource class whose members supply the XML element names and the separator used by
''' xmlWrite.
''' </summary>
NotInheritable Class rm
  Inherits resourcemerger
End Class
End Class
