' Stand-in for the PropertyGridEx control, which no package registry serves: the items that the grid
' shows as properties, and the list of values offered for one.
Imports System.ComponentModel

Namespace PropertyGridEx

    ''' <summary>
    ''' One row of the grid: its label, value, category, help text, whether it can be edited and
    ''' whether it is shown; Choices, when set, is the list offered in a drop-down.
    ''' </summary>
    Public Class CustomProperty
        Public Property Name As String
        Public Property Value As Object
        Public Property IsReadOnly As Boolean
        Public Property Category As String
        Public Property Description As String
        Public Property Visible As Boolean
        Public Property Choices As CustomChoices

        Public Sub New(ByVal name As String, ByVal value As Object, ByVal isReadOnly As Boolean, ByVal category As String, ByVal description As String, ByVal visible As Boolean)
            Me.Name = name
            Me.Value = value
            Me.IsReadOnly = isReadOnly
            Me.Category = category
            Me.Description = description
            Me.Visible = visible
        End Sub
    End Class

    ''' <summary>
    ''' The rows of the grid, in the order added.
    ''' </summary>
    Public Class CustomPropertyCollection
        Inherits ObjectModel.Collection(Of CustomProperty)

        Public Overloads Sub Add(ByVal name As String, ByVal value As Object, ByVal isReadOnly As Boolean, ByVal category As String, ByVal description As String, ByVal visible As Boolean)
            Add(New CustomProperty(name, value, isReadOnly, category, description, visible))
        End Sub
    End Class

    ''' <summary>
    ''' The values offered for a row, optionally sorted.
    ''' </summary>
    Public Class CustomChoices
        Inherits ArrayList

        Public Sub New(ByVal values As IEnumerable, ByVal sorted As Boolean)
            For Each v As Object In values
                Add(v)
            Next
            If sorted Then Sort()
        End Sub
    End Class

End Namespace
