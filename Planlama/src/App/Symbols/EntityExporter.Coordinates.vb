' Exports selected points and polyline vertices from visible, unfrozen layers to a tab-separated
' text file, converting each coordinate from one EPSG code to another. ExportSelectedPoints2 walks
' the layers, recovers each entity from its handle pointer and passes every coordinate to
' TransformCoordinate. TransformCoordinate shifts the drawing value into the source system and
' calls coord_ozel.ConvertCoord. Each output line holds a label, then X, Y and Z, with gg.FW
' replaced by gg.FY in each number's text.
Imports ObjLib
Imports SharpKml.Dom
Imports SharpKml.Base
Imports SharpKml.Engine
Imports System.IO
Imports System.Text
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO


Namespace App.Symbols
Partial Module EntityExporter

    Public Sub ExportSelectedPoints2(ByVal dosya_ismi As String, ByVal epsg_degeri1 As Integer, ByVal epsg_degeri2 As Integer)
        ' projDoc1 and fromCS feed TransformCoordinate, which reads fS, fs and fr from projDoc1
        ' and adds fromCS.
        Dim projDoc1 As Object = ActiveMainform1.fR
        Dim fromCS As Object = ActiveDoc1.bT.bt.fT
        Dim veri_tabani_ismi2 As Object = ActiveMainform1.fR.fr
        Dim veri_tabani_ismi1 As Object = ActiveMainform1.fR.fS
        Dim veri_tabani_ismi As Object = ActiveMainform1.fR.fs

        If File.Exists(dosya_ismi) Then
            File.Delete(dosya_ismi)
        End If

        ' The old file is deleted and the writer is opened without append, so each export starts
        ' empty, written in code page 1254.
        Dim dosya As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(dosya_ismi, False, System.Text.Encoding.GetEncoding(1254))
        Dim sayi As Integer = 0
        ' Finally closes the writer even if a cast or transform throws; the message below then
        ' never runs.
        Try

        For Each katman As ObjLib.Layers In ActiveDoc1.cZ.cz.DA
            If katman.IsVisible = True And katman.isFrozen = False Then
                For Each ent As IntPtr In katman.CollectionEntities
                    Dim gch As System.Runtime.InteropServices.GCHandle
                    ' Each collection entry is a GCHandle pointer; its Target is the entity, and
                    ' the handle is not freed here.
                    gch = System.Runtime.InteropServices.GCHandle.FromIntPtr(ent)
                    Dim yeni_entity As ObjLib.Entity = gch.Target

                    If yeni_entity.Selected = True Then
                        ' Every selected entity is counted, even one of a type with no case below
                        ' that writes nothing.
                        sayi += 1

                        Select Case yeni_entity.Type
                            Case EntityType.Point
                                Dim ptemp As PointEnt = yeni_entity
                                Dim yeni_coord As ObjLib.Vector = TransformCoordinate(projDoc1, fromCS, New ObjLib.Vector(ptemp._x, ptemp._y, ptemp._z), epsg_degeri1, epsg_degeri2)
                                dosya.WriteLine(ptemp.Etiket & vbTab & yeni_coord.X.ToString.Replace(gg.FW, gg.FY) & vbTab & yeni_coord.Y.ToString.Replace(gg.FW, gg.FY) & vbTab & yeni_coord.Z.ToString.Replace(gg.FW, gg.FY))
                            Case EntityType.PolyLine3
                                Dim polylin1 As PolyLineObj = yeni_entity

                                ' Each vertex gets its own line, all sharing the polyline's label.
                                For Each vertex In polylin1.Points
                                    Dim yeni_coord As ObjLib.Vector = TransformCoordinate(projDoc1, fromCS, New ObjLib.Vector(vertex.Location.X, vertex.Location.Y, vertex.Location.Z), epsg_degeri1, epsg_degeri2)
                                    dosya.WriteLine(polylin1.Etiket & vbTab & yeni_coord.X.ToString.Replace(gg.FW, gg.FY) & vbTab & yeni_coord.Y.ToString.Replace(gg.FW, gg.FY) & vbTab & yeni_coord.Z.ToString.Replace(gg.FW, gg.FY))
                                Next
                        End Select
                    End If
                Next
            End If
        Next

        Finally
            dosya.Close()
        End Try

        ' The file is still left behind, empty, when this fires.
        If sayi = 0 Then 'Layer kapalıdır (veya) Frasendir
            MsgBox(gg.GV1)
        End If
    End Sub

    Public Function TransformCoordinate(projDoc1 As Object, fromCS As ObjLib.Vector, deger1 As ObjLib.Vector, epsg_degeri1 As Integer, epsg_degeri2 As Integer) As ObjLib.Vector
        Dim TL_Kesit As ObjLib.Vector

        Dim deger2 As ObjLib.Vector = deger1

        ' For source 4326 the drawing X and Y are divided by separate scales, offset by fr, then
        ' divided by 1e8; other sources only add the fromCS offset.
        If epsg_degeri1 = 4326 Then
            deger2.X /= projDoc1.fS
            deger2.Y /= projDoc1.fs
            deger2 = (deger2 + CType(projDoc1.fr, ObjLib.Vector)) / 100000000.0
        Else
            deger2 += fromCS
        End If

        Dim x_koor() As Double = {deger2.X, deger2.Y}
        Dim z_koor() As Double = {deger2.Z}
        Dim donus() As Double = coord_ozel.ConvertCoord(epsg_degeri1, epsg_degeri2, x_koor, z_koor)

        ' For target 4326, ConvertCoord's two results are swapped into X and Y; Z is copied from
        ' the input unconverted.
        If epsg_degeri2 = 4326 Then
            TL_Kesit = New ObjLib.Vector(donus(1), donus(0), deger1.Z)
        Else
            TL_Kesit = New ObjLib.Vector(donus(0), donus(1), deger1.Z)
        End If

        Return TL_Kesit
    End Function
End Module
End Namespace
