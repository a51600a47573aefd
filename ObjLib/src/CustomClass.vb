' Exposes a list of CustomProperty items to a property grid as if each item were a property of one
' object. Items are added, replaced or removed through the collection members.
' GetProperties(attributes) turns the current items into one CustomPropertyDescriptor each on
' every call, so the grid contents follow the list. Every other descriptor member forwards to
' TypeDescriptor with the flag that skips custom descriptors, which gives the ordinary reflected
' answer for this class instead of calling back into itself.
Option Strict Off
Imports System.Collections
Imports System.ComponentModel
Imports System.Reflection
Public Class CustomClass
    Inherits CollectionBase
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' Adds a new CustomProperty to this collection.
    ''' </summary>
    ''' <param name="Value">The custom property to add.</param>
    Public Sub Add(ByVal Value As CustomProperty)

        List.Add(Value)

    End Sub

    ''' <summary>
    ''' Removes only the first item whose Name matches exactly and returns at once, which also stops
    ''' the loop before it steps past a change to the list it is enumerating. If nothing matches,
    ''' the list is unchanged.
    ''' </summary>
    Public Sub Remove(ByVal Name As String)

        For Each cp As CustomProperty In List

            If cp.Name = Name Then
                List.Remove(cp)
                Return
            End If

        Next

    End Sub

    ''' <summary>
    ''' Gets or sets the CustomProperty at the specified index.
    ''' </summary>
    Public Default Property Item(index As Integer) As CustomProperty
        Get
            ' An index outside 0 to Count - 1 throws from the underlying list.
            Return CType(List(index), CustomProperty)
        End Get
        Set(ByVal Value As CustomProperty)
            List(index) = Value
        End Set
    End Property

    Public Overloads Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes

        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Overloads Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Overloads Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Overloads Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Overloads Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Overloads Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Overloads Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Overloads Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Overloads Function GetEvents(ByVal attributes As Attribute()) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function


    ''' <summary>
    ''' Without a filter this returns the reflected properties of the collection class itself, not
    ''' its items; only the overload below lists the items.
    ''' </summary>
    Public Overloads Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return TypeDescriptor.GetProperties(Me, True)
    End Function


    Public Overloads Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties

        ' We will create a list of PropertyDescriptors to add dynamically to this.
        Dim newProperties(Count - 1) As PropertyDescriptor

        For i As Integer = 0 To Count - 1 Step 1

            ' Create each PropertyDescriptor and store it in the array.
            Dim prop As CustomProperty = Me(i)
            newProperties(i) = New CustomPropertyDescriptor(prop, attributes)
        Next

        ' Set the array as the collection of properties for this object.
        Dim properties As New PropertyDescriptorCollection(newProperties)
        Return properties
    End Function

    ''' <summary>
    ''' Returns this collection for any descriptor, including ones it did not create.
    ''' </summary>
    Public Overloads Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner

        Return Me
    End Function

    ''' <summary>
    ''' An empty string keeps the class name from appearing wherever the grid shows this object as
    ''' text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return ""
    End Function


End Class
