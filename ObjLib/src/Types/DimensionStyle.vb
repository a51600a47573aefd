''' <summary>
''' A dimension style. The first fields follow the file record SaveFileClass*.Ver1DimensionStyle;
''' the rest are the DXF DIMSTYLE codes the DXF readers keep. Initial values are the DXF defaults.
''' </summary>
Public Class DimensionStyle
    Public name As String
    Public id As Integer
    ''' <summary>
    ''' In ACI, colour index 0 means ByBlock, the same number as ColorType.ByBlock.
    ''' </summary>
    Public DimLineColor As New AciColor(CShort(0))
    ''' <summary>
    ''' Unlike ExtLineLineweight, this field is declared Integer, so the LineWeight value is stored
    ''' as its number.
    ''' </summary>
    Public DimLineLineweight As Integer = LineWeight.ByBlock
    Public _DimLineKalinlik As Double
    Public BaseLineSpacing As Double = 0.38
    Public ExtLineColor As New AciColor(CShort(0))
    Public ExtLineLineweight As LineWeight = LineWeight.ByBlock
    Public _ExtLineKalinlik As Double
    Public ExtLineOffset As Double = 0.0625
    Public ExtLineExtend As Double = 0.18
    Public ArrowSize As Double = 0.18
    Public CenterMarkSize As Double = 0.09
    Public MarkerType As Integer
    Public LeaderArrow As Block
    Public DimArrow1 As Block
    Public DimArrow2 As Block
    Public TextStyle As TextStylesInfo
    Public TextColor As New AciColor(CShort(0))
    Public TextHeight As Double = 0.18
    ''' <summary>
    ''' DIMJUST and DIMTAD keep the raw DXF integer codes; both start at 0.
    ''' </summary>
    Public DIMJUST As Integer
    Public DIMTAD As Integer
    Public TextOffset As Double = 0.09
    Public DimScaleOverall As Double = 1
    Public DIMTIH As Integer = 1
    Public DIMTOH As Integer = 1
    Public prefix As String = ""
    Public suffix As String = ""
    Public AngularPrecision As Short
    Public LengthPrecision As Short = 4
    Public m_dimpost As String = ""
    ''' <summary>
    ''' This is the character written between whole and fractional parts, "." unless a reader sets
    ''' another.
    ''' </summary>
    Public DecimalSeparator As Char = "."c
    Public DimScaleLinear As Double = 1
    Public DimLengthUnits As LinearUnitType = LinearUnitType.Decimal
    Public DimAngularUnits As AngleUnitType = AngleUnitType.DecimalDegrees
    Public FractionalType As FractionFormatType
    Public suppressLinearLeadingZeros As Boolean
    Public suppressLinearTrailingZeros As Boolean
    Public suppressAngularLeadingZeros As Boolean
    Public suppressAngularTrailingZeros As Boolean
    ''' <summary>
    ''' Only the feet and inch suppression flags start True; the four leading/trailing-zero flags
    ''' above start False.
    ''' </summary>
    Public suppressZeroFeet As Boolean = True
    Public suppressZeroInches As Boolean = True
    Public DimRoundoff As Double
    Public DimLineExtend As Double
    Public DimLine1Off As Integer
    Public DimLine2Off As Integer
    Public ExtLine1Off As Integer
    Public ExtLine2Off As Integer
    Public ExtLineFixed As Integer
    ''' <summary>
    ''' This length is given as 1 whatever ExtLineFixed holds; ExtLineFixed itself starts at 0.
    ''' </summary>
    Public ExtLineFixedLength As Double = 1
    Public TextInsideAlign As Integer = 1
    Public TextOutsideAlign As Integer = 1
    Public TextVerticalPlacement As Integer
    Public TextFractionHeightScale As Double = 1
    Public TextDirection As Integer
    Public AltUnitsEnabled As Integer
    Public AltUnitsLengthPrecision As Integer = 2
    ''' <summary>
    ''' 25.4 is the inch-to-millimetre factor, the DXF default multiplier for alternate units, used
    ''' together with AltUnitsLengthPrecision 2.
    ''' </summary>
    Public AltUnitsMultiplier As Double = 25.4
    Public AltUnitsRoundoff As Double
    Public FitDimLineForce As Integer
    Public FitDimLineInside As Integer = 1
    Public FitTextInside As Integer
    Public FitTextMove As Integer
    ''' <summary>
    ''' FitOptions starts at 3, while FitDimLineForce, FitTextInside and FitTextMove start at 0 and
    ''' FitDimLineInside at 1.
    ''' </summary>
    Public FitOptions As Integer = 3
    Public TolerancesLowerLimit As Double
    Public TolerancesUpperLimit As Double
    Public TolerancesPrecision As Short = 4
    Public TolerancesVerticalPlacement As Integer = 1
End Class
