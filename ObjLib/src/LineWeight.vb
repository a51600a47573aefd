Imports System.ComponentModel
#Region "LineTipi"


''' <summary>
''' The numeric value is the width in hundredths of a millimetre, as each Description shows: W211 =
''' 211 is 2.11 mm. The negative values are the Default, ByBlock and ByLayer choices, not widths.
''' </summary>
<TypeConverter(GetType(EnumDescriptionTypeConverter))>
Public Enum LineWeight
    ''' <summary>
    ''' Default1 (-3), ByBlock (-2) and ByLayer (-1) lie below every width, so a test such as value
    ''' &gt;= 0 separates real widths from these three choices.
    ''' </summary>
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
    ''' <summary>
    ''' These two descriptions use one decimal place while the others use two, so any text compared
    ''' with them must read "1.2 mm" and "1.4 mm".
    ''' </summary>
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
    ''' <summary>
    ''' Each member from here on is an alias with no Description that shares a value with a
    ''' described member, so converting a value back to a name may return an alias instead of the W
    ''' name.
    ''' </summary>
    ByObject = ByLayer
    LnWtByLayer = ByLayer
    ''' <summary>
    ''' Default is a Visual Basic keyword, so it needs brackets here; it equals Default1 (-3).
    ''' </summary>
    [Default] = Default1
    Default_Value = Default1
    Default_Width = Default1
    lineWeight80 = W80
    ''' <summary>
    ''' None is width 0 (W0), not the -3 default choice.
    ''' </summary>
    [None] = W0
    Widht_005 = W5
    Widht_009 = W9
    Widht_013 = W13
    Widht_015 = W15
    Widht_018 = W18
    Widht_020 = W20
    Widht_025 = W25
    Widht_030 = W30
    Widht_035 = W35
    Widht_040 = W40
    Widht_050 = W50
    Widht_053 = W53
    Widht_060 = W60
    Widht_070 = W70
    Widht_080 = W80
    Widht_090 = W90
    Widht_100 = W100
    Widht_106 = W106
    Widht_120 = W120
    Widht_140 = W140
    Widht_158 = W158
    Widht_200 = W200
    Widht_211 = W211
    ''' <summary>
    ''' Width080, LineWeight080, ByLineW80 and Weight080 bring W80's aliases to seven in all, and
    ''' each one equals 80.
    ''' </summary>
    Width080 = W80
    LineWeight080 = W80
    ByLineW80 = W80
    Weight080 = W80
    LineWeight070 = W70
    lnw70 = W70
    lnwDefault = Default1
    lnw50 = W50
    Weight005 = W5
    Weight009 = W9
    Weight0013 = W13
    Weight15 = W15
    Weight018 = W18
    Weight020 = W20
    Weight25 = W25
    Weight30 = W30
    Weight35 = W35
    Weight040 = W40
    Weight050 = W50
    Weight053 = W53
    Weight060 = W60
    Weight070 = W70
    Weight090 = W90
    Weight100 = W100
    Weight106 = W106
    Weight120 = W120
    Weight140 = W140
    Weight158 = W158
    Weight200 = W200
    Weight211 = W211
    WD25 = W25
    WD30 = W30
    WD35 = W35
    WD40 = W40
    WD50 = W50
    WD53 = W53
    WD60 = W60
    WD70 = W70
    WD80 = W80
    WD90 = W90
    WD100 = W100
    WD106 = W106
    WD120 = W120
    WD140 = W140
    WD158 = W158
    WD200 = W200
    WD211 = W211
    ObjeTanimli = ByLayer
    TabAraligi = ByBlock
    Tanimsiz = Default1
    WD0 = W0
    WD5 = W5
    WD9 = W9
    WD13 = W13
    WD15 = W15
    WD18 = W18
    WD20 = W20
    BY_BLOCK = ByBlock
    BY_LAYER = ByLayer
End Enum


#End Region
