Imports System.ComponentModel

''' <summary>
''' Describes one CustomProperty of a CustomClass to the property grid.
''' </summary>
Public Class CustomPropertyDescriptor
    Inherits PropertyDescriptor

    ''' <summary>
    ''' This is the wrapped property. Every value, flag and category this descriptor reports is read
    ''' from it, and no override uses its component argument, so whichever CustomClass the grid
    ''' passes, the same CustomProperty is shown and changed.
    ''' </summary>
    Private ReadOnly prop As CustomProperty

    Public Sub New(prop As CustomProperty, attrs() As Attribute)
        ' The name is copied into the base descriptor here, so renaming the CustomProperty
        ' afterwards does not rename this descriptor.
        MyBase.New(prop.Name, attrs)
        Me.prop = prop
    End Sub

    Public Overrides ReadOnly Property ComponentType As Type
        Get
            Return GetType(CustomClass)
        End Get
    End Property

    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Return prop.ReadOnly
        End Get
    End Property

    Public Overrides ReadOnly Property PropertyType As Type
        Get
            ' Fallback order: the declared Type, then the run-time type of the current value, then
            ' String. An untyped property whose value is Nothing is therefore edited as text.
            If prop.Type IsNot Nothing Then Return prop.Type
            If prop.Value IsNot Nothing Then Return prop.Value.GetType()
            Return GetType(String)
        End Get
    End Property

    Public Overrides ReadOnly Property Category As String
        Get
            Return prop.Category
        End Get
    End Property

    Public Overrides ReadOnly Property IsBrowsable As Boolean
        Get
            Return prop.Visible
        End Get
    End Property

    ''' <summary>
    ''' Reset is never offered, which matches the empty ResetValue below.
    ''' </summary>
    Public Overrides Function CanResetValue(component As Object) As Boolean
        Return False
    End Function

    Public Overrides Function GetValue(component As Object) As Object
        Return prop.Value
    End Function

    Public Overrides Sub SetValue(component As Object, value As Object)
        prop.Value = value
    End Sub

    Public Overrides Sub ResetValue(component As Object)
    End Sub

    ''' <summary>
    ''' False tells the designer that the value never needs serializing.
    ''' </summary>
    Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
        Return False
    End Function
End Class
