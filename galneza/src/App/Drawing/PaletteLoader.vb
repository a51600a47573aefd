' Reads comma-separated records from an embedded text resource into the shared Entries list, each
' holding a name, four numeric parameters and an RGB color scaled to 0–1. Load clears Entries
' first, so calling it again replaces the list rather than appending to it.
Imports System.IO

Imports System.Text
Imports ObjLib
Imports App2
Namespace App.Drawing
Module PaletteLoader
    Public Entries As New List(Of PaletteEntry)
    Public Extents As New List(Of Extent)
    Public PolyLines As New List(Of PolyLineObj)
    Public Scale As Double = 1
    Public Sub Load()
        Entries.Clear()

        Dim veri = AttributeKeys.qF()
        Dim l = Reflection.Assembly.GetExecutingAssembly
        Dim fii As String = l.GetName.Name & AttributeKeys.ak() & veri
        ' The resource name joins the assembly name with two key strings.
        Using stream As Stream = l.GetManifestResourceStream(fii)
            Using reader As New StreamReader(stream, System.Text.Encoding.GetEncoding(1254))


                'verileri okuyup tabloya aktar
                Do While reader.Peek >= 0
                    ' Each kept line must have at least eight fields, or indexing below throws.
                    Dim line = Trim(reader.ReadLine()).Trim
                    If line = AttributeKeys.ai() Then Continue Do
                    Dim splns = line.Split(","c)
                    ' Skips rows whose first field contains the marker.
                    If splns(0).Contains(AttributeKeys.ag()) Then Continue Do

                    Dim br As New PaletteEntry

                    br.Parameters = New Double(3) {}
                    ' Columns 5–7 are divided by 255, so 255,128,0 gives (1, about 0.502, 0).
                    br.Color = New Vector(CDbl(splns(5)) / 255, CDbl(splns(6)) / 255, CDbl(splns(7)) / 255)
                    ' Column 0 becomes Name, and columns 1–4 fill Parameters(0) to Parameters(3).
                    For u = 0 To 4
                        If u = 0 Then
                            br.Name = splns(0)
                        Else
                            br.Parameters(u - 1) = CDbl(splns(u))
                        End If
                    Next

                    Entries.Add(br)
                Loop

            End Using
        End Using
    End Sub
    Public Structure PaletteEntry
        Dim Name As String
        Dim Parameters() As Double
        Dim Color As Vector
    End Structure
    Public Structure Extent
        Dim MinX As Double
        Dim MinY As Double
        Dim MaxX As Double
        Dim MaxY As Double
        Dim Weight As Double
    End Structure
End Module
End Namespace
