Imports ProjNet.CoordinateSystems
Imports ProjNet.CoordinateSystems.Transformations

''' <summary>
''' Coordinate conversion between EPSG codes through ProjNET. The definitions ("code|name|WKT" a
''' line) come from the embedded table epsg.txt; geographic coordinates are longitude, latitude.
''' </summary>
Public Class coord_ozel

    Public Shared epsgCodeCollection As New Dictionary(Of Integer, String)

    Public Shared Sub ReadEpgsCodes()
        epsgCodeCollection.Clear()
        Using st As IO.Stream = GetType(coord_ozel).Assembly.GetManifestResourceStream("ObjLib.epsg.txt")
            Using rd As New IO.StreamReader(st)
                Do While rd.Peek >= 0
                    Dim line As String = rd.ReadLine()
                    Dim cut As Integer = line.IndexOf("|"c)
                    If cut > 0 Then epsgCodeCollection(CInt(line.Substring(0, cut))) = line.Substring(cut + 1)
                Loop
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Converts the points xy (x0, y0, x1, y1, ...) from EPSG code source to target and returns them
    ''' in the same layout. z holds one height per point and is passed on unchanged.
    ''' </summary>
    Public Shared Function ConvertCoord(source As Integer, target As Integer, xy() As Double, z() As Double) As Double()
        Dim result(xy.Length - 1) As Double
        If source = target Then
            Array.Copy(xy, result, xy.Length)
            Return result
        End If
        If epsgCodeCollection.Count = 0 Then ReadEpgsCodes()
        Dim factory As New CoordinateSystemFactory()
        Dim src As CoordinateSystem = factory.CreateFromWkt(epsgCodeCollection(source).Split("|"c)(1))
        Dim dst As CoordinateSystem = factory.CreateFromWkt(epsgCodeCollection(target).Split("|"c)(1))
        Dim transform As MathTransform = New CoordinateTransformationFactory().CreateFromCoordinateSystems(src, dst).MathTransform
        For i As Integer = 0 To xy.Length - 2 Step 2
            Dim p() As Double = transform.Transform(New Double() {xy(i), xy(i + 1)})
            result(i) = p(0)
            result(i + 1) = p(1)
        Next
        Return result
    End Function

End Class
