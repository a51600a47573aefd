Partial Public Class SaveFileClass1

    ''' <summary>
    ''' Appended to every string written with a length prefix; the reader trims it off again.
    ''' SaveFileClass0 writes the same records with vbNullChar.
    ''' </summary>
    Private Const IrregularCharacter As String = vbNullChar
    ''' <summary>A string written with IrregularCharacter at its end, read back without it.</summary>
    Private Shared Function OkunanMetin(ByVal bytes() As Byte) As String
        Return System.Text.Encoding.UTF8.GetString(bytes).TrimEnd(CChar(IrregularCharacter)).Trim
    End Function
    ''' <summary>Image names ending in this are stored without their bitmap (see save_image_styles).</summary>
    Private Const GeoTiff As String = ".glf"
    ''' <summary>Text style given to an attribute or a line-type text segment that has none.</summary>
    Private Const DefaultStyleName As String = "Standard"
    Private Const TextStyleBlockName As String = "Standard"
    ''' <summary>Layer names read back have Ayirac replaced by Degistirici, as SaveFileClass0 does.</summary>
    Private Const Ayirac As String = "Ñ"
    Private Const Degistirici As String = "Ð"

    ' The line-type segment string of save_linetypes, in the form that
    ' LineTypeForm.CizgiTipiStringSegmentEkle reads back in open_linetypes:
    ' dashes separated by ",", a text segment as [text,style,S=scale,R=rotation,X=x,Y=y].
    Private Const BlokAciklama As String = ""
    Private Const NewTextLine As String = vbCrLf
    Private Const ComaChar As String = ","
    Private Const DotChar As String = "."
    Private Const DoubleBlock As String = ","
    Private Const TextBlock As String = "["
    Private Const ObjectTypeName As String = ",S="
    Private Const TextStyleAciklama As String = ",R="
    Private Const dmCizgiTipiTipi As String = ",X="
    Private Const BlokTipi As String = ",Y="
    Private Const dmCizgiTipiNAme As String = "],"
    Private Const DimCiz As String = "]"

    ''' <summary>CizgiTipiSegType.type of a dash segment (2 is a text segment).</summary>
    Private Enum CizgiTipiSegmentType
        Cizgi = 1
    End Enum

    ' The three line types open_linetypes adds to a drawing that brings only one.
    Private Const SolidLineName As String = "SolidLineName"
    Private Const Dash4_04_16LineName As String = "Dash4_04_16LineName"
    Private Const Dash16_08_16LineName As String = "Dash16_08_16LineName"

    ''' <summary>Attribute that carries the source layer name of merged entities; also a font name in open_textstyles.</summary>
    Private Const KatmanName As String = "KatmanName"
    Private Const CizimPageEsasFontAdi As String = "CizimPageEsasFontAdi"

    ' Dimension-style presets whose names save_Header2 writes as index 0 to 7 under tag 1007.
    Private Shared ReadOnly BasicDimstyle As New DimensionStyle With {.name = "BasicDimstyle"}
    Private Shared ReadOnly ArkitekturDimStyle As New DimensionStyle With {.name = "ArkitekturDimStyle"}
    Private Shared ReadOnly MekanikDimStyle As New DimensionStyle With {.name = "MekanikDimStyle"}
    Private Shared ReadOnly ConstructionDimStyle As New DimensionStyle With {.name = "ConstructionDimStyle"}
    Private Shared ReadOnly MusicDimStyle As New DimensionStyle With {.name = "MusicDimStyle"}
    Private Shared ReadOnly SpectrumDimStyle As New DimensionStyle With {.name = "SpectrumDimStyle"}
    Private Shared ReadOnly ElectronikDimStyle As New DimensionStyle With {.name = "ElectronikDimStyle"}
    Private Shared ReadOnly EmptyDimstyle As New DimensionStyle With {.name = "EmptyDimstyle"}

End Class
