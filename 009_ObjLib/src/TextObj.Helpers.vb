Imports System.Runtime.InteropServices

''' <summary>
''' Helpers that the text entities call: point rotation about an axis and the registration that
''' puts a newly built entity into the drawing.
''' </summary>
Public Module Helpers
    ''' <summary>
    ''' Rotates Pt about the axis Eksen through the origin by Aci radians, right-handed (Rodrigues'
    ''' formula). The axis is used as a direction only, so its length does not matter. Example: Pt
    ''' (1,0,0), Eksen (0,0,1) and Aci π/2 give (0,1,0).
    ''' </summary>
    Public Function RotatePoint(ByVal Pt As Vector, ByVal Eksen As Vector, ByVal Aci As Double) As Vector
        Dim k As Vector = Eksen.norm
        Dim cosA As Double = Math.Cos(Aci)
        Dim sinA As Double = Math.Sin(Aci)
        Return Pt * cosA + k.crossProduct(k, Pt) * sinA + k * ((k * Pt) * (1 - cosA))
    End Function

    ''' <summary>
    ''' Gives the entity a GCHandle, so it can be reached through its Handle (block members are
    ''' recorded by Handle), and adds that handle to its layer's entities when it has a GL id.
    ''' Entities built with id 0 (block members) stay out of the layer, as in TableObj.AddCollection.
    ''' </summary>
    Public Sub RegisterEntity(ByVal Ent As Entity)
        Dim gch As GCHandle = GCHandle.Alloc(Ent)
        Ent.Handle = GCHandle.ToIntPtr(gch)
        If Ent.ID <> 0 Then
            Ent._Layer.CollectionEntities.Add(Ent.Handle)
        End If
    End Sub
End Module
