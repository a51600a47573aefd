' Stand-in for the PropertyGridEx control, which no package registry serves: the type descriptor
' through which a PropertyGrid shows the added items as properties.
Imports System.ComponentModel

Namespace PropertyGridEx

    ''' <summary>
    ''' Presents a CustomPropertyCollection to the PropertyGrid as an object whose properties are
    ''' the visible items.
    ''' </summary>
    Friend Class CustomPropertiesView
        Implements ICustomTypeDescriptor

        Private ReadOnly _items As CustomPropertyCollection

        Public Sub New(ByVal items As CustomPropertyCollection)
            _items = items
        End Sub

        Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Dim list As New List(Of PropertyDescriptor)
            For i As Integer = 0 To _items.Count - 1
                If _items(i).Visible Then list.Add(New CustomPropertyDescriptor(_items(i), i))
            Next
            Return New PropertyDescriptorCollection(list.ToArray())
        End Function

        Public Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Return GetProperties()
        End Function

        Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            Return Me
        End Function

        Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            Return AttributeCollection.Empty
        End Function

        Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return Nothing
        End Function

        Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
            Return Nothing
        End Function

        Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
            Return New TypeConverter()
        End Function

        Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
            Return Nothing
        End Function

        Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
            Return Nothing
        End Function

        Public Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return Nothing
        End Function

        Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return EventDescriptorCollection.Empty
        End Function

        Public Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return EventDescriptorCollection.Empty
        End Function
    End Class

    ''' <summary>
    ''' One item as a property. Its name is made unique by the item's position (two items may carry
    ''' the same label); the grid shows the label as DisplayName.
    ''' </summary>
    Friend Class CustomPropertyDescriptor
        Inherits PropertyDescriptor

        Private ReadOnly _item As CustomProperty

        Public Sub New(ByVal item As CustomProperty, ByVal index As Integer)
            MyBase.New("Item" & index, BuildAttributes(item))
            _item = item
        End Sub

        Private Shared Function BuildAttributes(ByVal item As CustomProperty) As Attribute()
            Dim attrs As New List(Of Attribute)
            attrs.Add(New CategoryAttribute(If(item.Category, "")))
            attrs.Add(New DescriptionAttribute(If(item.Description, "")))
            If item.IsReadOnly Then attrs.Add(ReadOnlyAttribute.Yes)
            Return attrs.ToArray()
        End Function

        Public Overrides ReadOnly Property DisplayName As String
            Get
                Return _item.Name
            End Get
        End Property

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return GetType(CustomPropertiesView)
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return _item.IsReadOnly
            End Get
        End Property

        Public Overrides ReadOnly Property PropertyType As Type
            Get
                If _item.Value Is Nothing Then Return GetType(String)
                Return _item.Value.GetType()
            End Get
        End Property

        Public Overrides ReadOnly Property Converter As TypeConverter
            Get
                If _item.Choices IsNot Nothing Then Return New ChoicesConverter(_item.Choices, PropertyType)
                Return MyBase.Converter
            End Get
        End Property

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return _item.Value
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            _item.Value = value
            OnValueChanged(component, EventArgs.Empty)
        End Sub

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return False
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
        End Sub

        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Offers an item's Choices in the grid's drop-down and turns the picked text back into the
    ''' item's value type.
    ''' </summary>
    Friend Class ChoicesConverter
        Inherits TypeConverter

        Private ReadOnly _choices As CustomChoices
        Private ReadOnly _valueType As Type

        Public Sub New(ByVal choices As CustomChoices, ByVal valueType As Type)
            _choices = choices
            _valueType = valueType
        End Sub

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return New StandardValuesCollection(_choices.ToArray())
        End Function

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object) As Object
            Dim text As String = TryCast(value, String)
            If text Is Nothing Then Return MyBase.ConvertFrom(context, culture, value)
            If _valueType Is GetType(String) Then Return text
            For Each c As Object In _choices
                If c IsNot Nothing AndAlso c.GetType() Is _valueType AndAlso String.Equals(Convert.ToString(c, culture), text, StringComparison.Ordinal) Then Return c
            Next
            Return TypeDescriptor.GetConverter(_valueType).ConvertFrom(context, culture, text)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is GetType(String) Then Return Convert.ToString(value, culture)
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

End Namespace
