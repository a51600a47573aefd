' Supplies a type converter drop-down with the pattern name of each entry in
' HatchPatternsCollection, while still accepting names that are not listed.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports ObjLib.Class1

Public Class HatchPatternNameConverter
    Inherits StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection

        Dim outlist As New Collection

        Dim Item As New HatcDefinitionStructure

        ' The names are read again on every call, so the list follows the collection's current
        ' contents, and duplicate names are kept.
        For Each Item In HatchPatternsCollection
            outlist.Add(Item.PatternName)
        Next

        ' The Visual Basic Collection implements ICollection, so it can be passed straight to
        ' StandardValuesCollection.
        Dim objlist As ICollection = outlist

        Return New StandardValuesCollection(objlist)

    End Function
    ''' <summary>
    ''' Returning False lets the user type any string, not only a listed pattern name.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
