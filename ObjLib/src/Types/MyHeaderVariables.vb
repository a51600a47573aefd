''' <summary>
''' DXF header variables ($ACADVER ...) as read from the file, as text, and the drawing extents.
''' </summary>
Public Class MyHeaderVariables
    ''' <summary>
    ''' Every header variable is kept as the raw text read from the DXF file. Numeric and flag
    ''' values must be parsed by whoever reads them, and a variable never set stays Nothing.
    ''' </summary>
    Public AcadVer As String
    Public HandleSeed As String
    Public Angbase As String
    Public Angdir As String
    Public AttMode As String
    Public AUnits As String
    Public AUprec As String
    Public CeColor As String
    Public CeLtScale As String
    Public CeLweight As String
    Public CeLtype As String
    Public CLayer As String
    Public CMLJust As String
    Public CMLScale As String
    Public CMLStyle As String
    Public DimStyle As String
    Public TextSize As String
    Public TextStyle As String
    Public LUnits As String
    Public LUprec As String
    Public DwgCodePage As String
    Public Extnames As String
    Public InsBase As String
    Public InsUnits As String
    Public LastSavedBy As String
    Public LwDisplay As String
    Public LtScale As String
    Public PdMode As String
    Public PdSize As String
    Public PLineGen As String
    Public PsLtScale As String
    Public TdCreate As String
    Public TduCreate As String
    Public TdUpdate As String
    Public TduUpdate As String
    Public TdinDwg As String
    Public Measurement As String
    ''' <summary>
    ''' Apart from these two extents, MeasurementType is the only field here that is not a string.
    ''' </summary>
    Public EXTMIN As Vector
    Public EXTMAX As Vector
    ''' <summary>
    ''' Typed Object, so what it holds depends on the code that assigns it, and readers must convert
    ''' it before use.
    ''' </summary>
    Public MeasurementType As Object
End Class
