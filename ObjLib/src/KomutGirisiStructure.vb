''' <summary>
''' A Caption, Text and Lock flag; Dim makes each field Public in a Structure.
''' </summary>
Public Structure KomutGirisiStructure
    Dim Caption As String
    Dim Text As String
    Dim Lock As Boolean
End Structure
