Namespace DxfLib
Partial Public Class DxfSave2007

    Private Function NextSequence() As String
        ' Incremented before formatting, so the first call yields 1 and every call consumes a
        ' number.
        _chunkSize += 1
        Return _chunkSize.ToString(App.Text.StringTable.GetString168())
    End Function

    ''' <summary>
    ''' Saves the document as a DXF file: the sections in DXF order, each written by its section
    ''' writer, then the end-of-file marker. secimdikkatealinsin1 writes the selected entities only
    ''' (_isVisible); mapConvert1 reprojects the points from KaynakEpsg1 to HedefEpgs1, as opendxf
    ''' does when reading.
    ''' </summary>
    Public Sub dxfSaveModule(ByVal FileName As String, ByVal myMainForm1 As Object, ByVal MyActivedoc1 As Object, ByVal ToolStripKoordinat1 As Object, ByRef ToplamEnt As Integer, ByVal mapConvert1 As Boolean, ByVal KaynakEpsg1 As Integer, ByVal HedefEpgs1 As Integer, ByVal secimdikkatealinsin1 As Boolean)
        AppHelpers.CoordinateTransform.IsCustomProjection = mapConvert1
        AppHelpers.CoordinateTransform.FromSrid = KaynakEpsg1
        AppHelpers.CoordinateTransform.ToSrid = HedefEpgs1
        If AppHelpers.CoordinateTransform.IsCustomProjection Then AppHelpers.CoordinateTransform.ScaleSource = ObjLib.DocumentHost.ActiveMainform1.getmainform
        _document = MyActivedoc1
        _isVisible = secimdikkatealinsin1
        ' A 2007 DXF file is UTF-8 text.
        Using file As New System.IO.StreamWriter(FileName, False, New System.Text.UTF8Encoding(False))
            DxfSaveHeader(file)
            dxfsaveClasses(file)
            dxfsaveTables(file)
            dxfsaveBlocks(file)
            dxfsaveEntities(file)
            dxfsaveobjects(file)
            dxfsaveTHUMBNAILIMAGE(file)
            dxfEof(file)
        End Using
    End Sub

    ''' <summary>
    ''' Rotates Pt about an axis through the origin along Vec by RotationAngle radians, right-hand
    ''' rule. Vec must be unit length or the result is scaled. Example: (1,0,0) about (0,0,1) by π/2
    ''' gives (0,1,0).
    ''' </summary>
    Function RotateVectorEksende(ByVal Pt As ObjLib.Vector, Vec As ObjLib.Vector, RotationAngle As Double) As ObjLib.Vector
        Dim sinAngle As Double = System.Math.Sin(RotationAngle)
        Dim cosAngle As Double = System.Math.Cos(RotationAngle)
        Return New ObjLib.Vector(
          Vec.X * (Vec.X * Pt.X + Vec.Y * Pt.Y + Vec.Z * Pt.Z) + (Pt.X * (Vec.Y * Vec.Y + Vec.Z * Vec.Z) - Vec.X * (Vec.Y * Pt.Y + Vec.Z * Pt.Z)) * cosAngle + (-Vec.Z * Pt.Y + Vec.Y * Pt.Z) * sinAngle,
          Vec.Y * (Vec.X * Pt.X + Vec.Y * Pt.Y + Vec.Z * Pt.Z) + (Pt.Y * (Vec.X * Vec.X + Vec.Z * Vec.Z) - Vec.Y * (Vec.X * Pt.X + Vec.Z * Pt.Z)) * cosAngle + (Vec.Z * Pt.X - Vec.X * Pt.Z) * sinAngle,
          Vec.Z * (Vec.X * Pt.X + Vec.Y * Pt.Y + Vec.Z * Pt.Z) + (Pt.Z * (Vec.X * Vec.X + Vec.Y * Vec.Y) - Vec.Z * (Vec.X * Pt.X + Vec.Y * Pt.Y)) * cosAngle + (-Vec.Y * Pt.X + Vec.X * Pt.Y) * sinAngle)
    End Function

End Class
End Namespace
