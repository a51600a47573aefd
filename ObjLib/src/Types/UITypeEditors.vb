Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' Property-grid drop-downs of the names the active document holds. A dictionary gives its keys;
''' any other collection the Name of each item.
''' </summary>
Public MustInherit Class DocumentNamesConverter
    Inherits StringConverter

    Protected MustOverride Function Items() As Object

    ''' <summary>
    ''' Returning True for both this and exclusivity makes the property grid show a closed drop-down
    ''' list, so the user can only pick a listed name and cannot type one.
    ''' </summary>
    Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
        Dim names As New List(Of String)
        Dim source As Object = Nothing
        Try
            ' If Items throws, source stays Nothing, neither branch below runs, and the drop-down
            ' is simply empty.
            source = Items()
        Catch ex As Exception
        End Try
        ' The dictionary test must come first, because an IDictionary is also IEnumerable, and
        ' enumerating it directly would give entries rather than the items.
        If TypeOf source Is IDictionary Then
            For Each key As Object In DirectCast(source, IDictionary).Keys
                names.Add(CStr(key))
            Next
        ElseIf TypeOf source Is IEnumerable Then
            For Each item As Object In DirectCast(source, IEnumerable)
                ' Name is resolved late-bound at run time, so each item must expose a Name member;
                ' this loop runs outside the Try above.
                names.Add(CStr(item.Name))
            Next
        End If
        ' Names keep the enumeration order of the source, and duplicates are not removed.
        Return New StandardValuesCollection(names)
    End Function
End Class

Public Class UITypeEditor_Layer
    Inherits DocumentNamesConverter
    Protected Overrides Function Items() As Object
        Return ActiveDoc1.Layers
    End Function
End Class

Public Class UITypeEditor_DashLine
    Inherits DocumentNamesConverter
    Protected Overrides Function Items() As Object
        Return ActiveDoc1.HattipList
    End Function
End Class

Public Class UITypeEditor_TextStyles
    Inherits DocumentNamesConverter
    Protected Overrides Function Items() As Object
        Return ActiveDoc1.TextStyles
    End Function
End Class

Public Class UITypeEditor_DimStyles
    Inherits DocumentNamesConverter
    Protected Overrides Function Items() As Object
        Return ActiveDoc1.DimensionStyles
    End Function
End Class

Public Class UITypeEditor_Multiline
    Inherits DocumentNamesConverter
    Protected Overrides Function Items() As Object
        Return ActiveDoc1.GetAllMLines()
    End Function
End Class

Public Class UITypeEditor_BlockList
    Inherits DocumentNamesConverter
    Protected Overrides Function Items() As Object
        Return ActiveDoc1.Blocks
    End Function
End Class

''' <summary>
''' The line weights by their descriptions ("ByLayer", "0.25 mm", ...); other names of the same
''' weights have none and are left out.
''' </summary>
Public Class UITypeEditor_LineWeight
    Inherits StringConverter

    Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
        Dim names As New List(Of String)
        ' Enum members are public static fields, so this walks every LineWeight value in the order
        ' reflection returns them.
        For Each field As Reflection.FieldInfo In GetType(LineWeight).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
            Dim d As DescriptionAttribute = Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute))
            If d IsNot Nothing Then names.Add(d.Description)
        Next
        Return New StandardValuesCollection(names)
    End Function
End Class

''' <summary>
''' Picks an entity colour from the LayerColor list: row 0 ByLayer, row 1 ByBlock, rows 2 to 10
''' the colours 1 to 9, later rows the document's colours (MyColors).
''' </summary>
Public Class UITypeEditor_Layer_color
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.DropDown
    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
        Dim service As IWindowsFormsEditorService = provider.GetService(GetType(IWindowsFormsEditorService))
        ' When no editor service is present, as outside a property grid, the value comes back
        ' unchanged.
        If service Is Nothing Then Return value
        ' A value that is not an AciColor opens the list as if it were 256, the ByLayer code
        ' returned for row 0.
        Dim current As AciColor = If(TryCast(value, AciColor), New AciColor(CShort(256)))
        Dim list As New LayerColor(current, service)
        ' DropDownControl blocks until the drop-down closes, so SelectedIndex is read only after
        ' the user has chosen.
        service.DropDownControl(list)
        Select Case list.SelectedIndex
            Case -1
                Return value
            Case 0
                Return New AciColor(CShort(256))
            Case 1
                Return New AciColor(CShort(0))
            ' Only rows 2 to 10 reach this case, because rows 0 and 1 match first; row 5, for
            ' example, gives colour 5 − 1 = 4.
            Case Is <= 10
                Return New AciColor(CShort(list.SelectedIndex - 1))
            Case Else
                ' Rows 11 and later read MyColors at SelectedIndex + 1, so row 11 reads entry 12.
                ' The channels are read late-bound, and CByte throws for a value above 255.
                Dim c As Object = ActiveDoc1.MyColors(list.SelectedIndex + 1)
                Return New AciColor(CByte(c.Red), CByte(c.Green), CByte(c.Blue))
        End Select
    End Function
End Class
