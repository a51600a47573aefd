Imports System.Runtime.InteropServices

''' <summary>
''' The document members that ObjLib's dialogs call (layers, line types, styles, blocks, hatch, snap and
''' grid, selection-based dialogs), under the names each dialog uses. Each table is the one the
''' document holds; the other names are thin members returning it.
''' </summary>
Partial Public Class DrawingDocument

    ''' <summary>The current multiline style's name (MultiLineForm; the document always holds "MyMLStyle").</summary>
    Public MLStyle As String = VarsayilanCokluCizgi

    Public Const VarsayilanCokluCizgi As String = "MyMLStyle"

    ''' <summary>
    ''' The styles every new document holds for the dialogs: the multiline style "MyMLStyle" (two solid
    ''' lines half a unit either side of the centre, by layer).
    ''' </summary>
    Private Sub DialogVarsayilanlari()
        Dim ml As New MultilineStructure With {.Name = VarsayilanCokluCizgi, .Scale = 1, .id = 1}
        ReDim ml.Elements(1)
        ml.Elements(0) = New MultiLineElement With {.offset = 0.5, .Color = New AciColor(256), .LineType = CizgiTipleri(ContinuousName)}
        ml.Elements(1) = New MultiLineElement With {.offset = -0.5, .Color = New AciColor(256), .LineType = CizgiTipleri(ContinuousName)}
        MultiLineStyles.Add(ml, ml.Name)
    End Sub

    ''' <summary>The multiline styles (MultiLineForm).</summary>
    Public Function GetAllMLines() As KeyedTable(Of MultilineStructure)
        Return MultiLineStyles
    End Function

End Class
