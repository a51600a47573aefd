Imports System.ComponentModel

Public Class ListTypeConverter
    Inherits TypeConverter
    ''' <summary>
    ''' Fills the list with the names of five enhNoktaTip members; the field initializer has already
    ''' created the list before this body runs.
    ''' </summary>
    Public Sub New()
        cie.Add(enhNoktaTip.Normal.ToString())
        cie.Add(enhNoktaTip.Baslangic.ToString())
        cie.Add(enhNoktaTip.Bitis.ToString())
        cie.Add(enhNoktaTip.Kazik.ToString())
        cie.Add(enhNoktaTip.Some.ToString())
    End Sub
    Private cie As New System.Collections.Generic.List(Of String)
    Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returning True tells property editors to offer only the listed strings, not free text.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Private Function GetStandardValuesA() As StandardValuesCollection
        ' Wraps whichever list cie holds at call time, so a list given to SetList replaces the
        ' enum names.
        Return New TypeConverter.StandardValuesCollection(cie)
    End Function

    ''' <summary>
    ''' Swaps in the caller's list by reference rather than copying it.
    ''' </summary>
    Protected Sub SetList(ByVal list As List(Of String))
        cie = list
    End Sub

    Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
        Return GetStandardValuesA()
    End Function
End Class
