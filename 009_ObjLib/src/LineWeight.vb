Imports System.ComponentModel
#Region "LineTipi"


''' <summary>
''' The numeric value is the width in hundredths of a millimetre, as each Description shows: W211 =
''' 211 is 2.11 mm. The negative values are the Default, ByBlock and ByLayer choices, not widths.
''' </summary>
<TypeConverter(GetType(EnumDescriptionTypeConverter))>
Public Enum LineWeight
    <Description("Default")>
    Default1 = -3
    <Description("ByBlock")>
    ByBlock = -2
    <Description("ByLayer")>
    ByLayer = -1
    <Description("0.00 mm")>
    W0 = 0
    <Description("0.05 mm")>
    W5 = 5
    <Description("0.09 mm")>
    W9 = 9
    <Description("0.13 mm")>
    W13 = 13
    <Description("0.15 mm")>
    W15 = 15
    <Description("0.18 mm")>
    W18 = 18
    <Description("0.20 mm")>
    W20 = 20
    <Description("0.25 mm")>
    W25 = 25
    <Description("0.30 mm")>
    W30 = 30
    <Description("0.35 mm")>
    W35 = 35
    <Description("0.40 mm")>
    W40 = 40
    <Description("0.50 mm")>
    W50 = 50
    <Description("0.53 mm")>
    W53 = 53

    <Description("0.60 mm")>
    W60 = 60
    <Description("0.70 mm")>
    W70 = 70
    <Description("0.80 mm")>
    W80 = 80
    <Description("0.90 mm")>
    W90 = 90
    <Description("1.00 mm")>
    W100 = 100
    <Description("1.06 mm")>
    W106 = 106
    <Description("1.2 mm")>
    W120 = 120
    <Description("1.4 mm")>
    W140 = 140
    <Description("1.58 mm")>
    W158 = 158
    <Description("2.00 mm")>
    W200 = 200
    <Description("2.11 mm")>
    W211 = 211
End Enum


#End Region
