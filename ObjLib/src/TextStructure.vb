''' <summary>
''' Styles one MText entry through flags, an AciColor, sizes and an embedded FontConnectionInfo, the
''' serializable font record declared below.
''' </summary>
Public Structure MTextLineStyle
    Dim Text As String

    Dim Bold As Boolean
    Dim Italic As Boolean
    Dim Underline As Boolean
    Dim StrikeOut As Boolean
    Dim Color As AciColor
    Dim FontSize As Double
    Dim Fonts As FontConnectionInfo
    Dim Linewidth As Double
    Dim LineHeight As Double

    Public EnterVar As Boolean
End Structure

#Region "Fonts"

<Serializable()>
Public Structure FontConnectionInfo

    Public FontName As String
    Public isSingleStroke As Boolean
    Public FontLineSpacing As Double

    Public EmHeight As Double
    Public CellAscent As Double
    Public CellDescent As Double
    ''' <summary>
    ''' Fontlar is a Collection, a reference type, so copying a font record or a style shares it
    ''' while the other fields are copied.
    ''' </summary>
    Public Fontlar As Collection

End Structure

#End Region
