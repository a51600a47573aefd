' Converts a Vector between the systems in FromSrid and ToSrid, which callers must set, with
' ScaleSource, before calling. If the active document reports SRID 4326 and the target differs,
' the point is unscaled through ScaleSource before conversion; otherwise, for a 4326 target, the
' converted point is rescaled by mirror steps.
Imports App.Text
Imports ObjLib

Namespace AppHelpers
Module CoordinateTransform

    Public FromSrid As Integer
    Public ToSrid As Integer
    Public IsCustomProjection As Boolean
    Public ScaleSource As Object

    Public Function TransformCoordinate(ByVal v1 As Vector) As Vector
        ' CallByName binds late, so a missing property fails only at run time.
        If CallByName(DocumentHost.ActiveDoc1, StringTable.GetString0(), CallType.Get) = 4326 And Not (ToSrid = 4326) Then
            v1.X = v1.X / CallByName(ScaleSource, StringTable.GetString1(), CallType.Get)
            v1.Y = v1.Y / CallByName(ScaleSource, StringTable.GetString2(), CallType.Get)
            ' Adds the offset, then divides by 100000000; the rescale below multiplies first, then
            ' subtracts.
            v1 = (v1 + CType(CallByName(ScaleSource, StringTable.GetString3(), CallType.Get), Vector)) / 100000000
            Dim d() As Double = {v1.X, v1.Y}
            Dim d2() As Double = coord_ozel.ConvertCoord(FromSrid, ToSrid, d, {0})
            ' Z becomes 0 here, while the other branch keeps v1.Z.
            TransformCoordinate = New Vector(d2(0), d2(1), 0)
            Exit Function
        Else
            Dim d() As Double = {v1.X, v1.Y}
            Dim d2() As Double = coord_ozel.ConvertCoord(FromSrid, ToSrid, d, {0})
            Dim v11 As New Vector(d2(0), d2(1), v1.Z)
            Dim iz As Double = CDbl(CallByName(ScaleSource, StringTable.GetString2(), CallType.Get))
            TransformCoordinate = v11
            If ToSrid = 4326 Then
                ' The first matching band wins: Y = 45 gives 0.0012, and Y ≤ 20 keeps the
                ' ScaleSource value.
                Select Case v11.Y
                    Case Is > 48
                        iz = 0.0013
                    Case Is > 46
                        iz = 0.00125
                    Case Is > 44
                        iz = 0.0012
                    Case Is > 42
                        iz = 0.00111144744
                    Case Is > 40
                        iz = 0.001111447408627534
                    Case Is > 38
                        iz = 0.001080723704313767
                    Case Is > 36
                        iz = 0.001050183850824416
                    Case Is > 20
                        iz = 0.00105
                End Select
                Dim v12 = New Vector(v11.X, v11.Y, 0) * 100000000
                v12 = v12 - CType(CallByName(ScaleSource, StringTable.GetString3(), CallType.Get), Vector)
                v12.X = v12.X * CallByName(ScaleSource, StringTable.GetString1(), CallType.Get)
                v12.Y = v12.Y * iz
                v12.Z = v1.Z
                TransformCoordinate = v12
            End If
        End If
    End Function

End Module
End Namespace
